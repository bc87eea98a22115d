' Exposes a pivot table's EnableDataValueEditing setting to scripts as a Boolean element that can
' be read or assigned. The resolver is exported through MEF as an IElementResolver. It reports its
' name, subject type, result type and id, and registers one nested action when InitializeMetadata
' runs. During evaluation, the action's CanHandle confirms that the preceding element produced a
' pivot table. Execute then reads or writes the property on that object and records the outcome in
' the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve pivot table enable datavalue editing
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableDataValueEditingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action registered, so a pivot table is the only subject this resolver
        ' can serve.
        _actions.Add(New action_pivottable_enabledatavalueediting(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EnableDataValueEditing"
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
            Return "excel.enabledatavalueediting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EnableDataValueEditingResolver.Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enabledatavalueediting"
		End Get
	End Property

	Public Class action_pivottable_enabledatavalueediting
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' This reads accessor.prev.result, so the accessor must already carry the previous
			' element's result; the test is a plain comparison of type id strings.
			If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newDataValueEditing As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim pivottable As Object = accessor.prev.result.Obj
				pivottable.EnableDataValueEditing = newDataValueEditing
				' After a set, the result is the pivot table itself, not the new flag value.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim pivottable As Object = accessor.prev.result.Obj
				Dim dataValueEditing As Object = pivottable.EnableDataValueEditing
				accessor.result = BooleanType.Result(dataValueEditing)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
