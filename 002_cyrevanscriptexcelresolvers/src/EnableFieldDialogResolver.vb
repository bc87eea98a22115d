' Handles the EnableFieldDialog property of a pivot table, letting a script query it as a Boolean
' or assign it. The class is discovered through its MEF export as an IElementResolver. It
' publishes its name, ids and image key, and registers one pivot table action in
' InitializeMetadata. That action decides applicability from the previous element's type id. In
' Execute, it chooses between writing and reading the property according to
' accessor.isSettingValue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve PivotTable EnableFieldDialog Property
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableFieldDialogResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivottable_enablefielddialog(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EnableFieldDialog"
        End Get
    End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotTableType.Id
		End Get
	End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.enablefielddialog"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EnableFieldDialogResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "enablefielddialog"
        End Get
    End Property

	Public Class action_pivottable_enablefielddialog
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Any subject type other than a pivot table is rejected, so this action does nothing
			' for other elements.
			If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The value is converted through UndoubleQuotes into a String; that string, not a
				' Boolean, is what the late-bound assignment receives.
				Dim newFieldDialog As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim pivottable As Object = accessor.prev.result.Obj
				pivottable.EnableFieldDialog = newFieldDialog
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim pivottable As Object = accessor.prev.result.Obj
				Dim fieldDialog As Object = pivottable.EnableFieldDialog
				' Both branches set resolved to True, so Execute never leaves the accessor
				' unresolved when it returns normally.
				accessor.result = BooleanType.Result(fieldDialog)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
