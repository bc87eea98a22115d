' Lets a script read or set whether drilldown is enabled on a pivot table, and returns the flag as
' a Boolean element. The class is exported via MEF as an IElementResolver, declares its identity
' and type ids, and adds a single pivot table action in InitializeMetadata. Evaluation goes
' through that action. CanHandle accepts the element only when the previous result is a pivot
' table, and Execute then either assigns or fetches EnableDrilldown through late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve pivot table enable drilldown
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableDrilldownResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivottable_enabledrilldown(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EnableDrilldown"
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
			Return "excel.enabledrilldown"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return EnableDrilldownResolver.Id
		End Get
	End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "enabledrilldown"
        End Get
    End Property

	Public Class action_pivottable_enabledrilldown
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' This would throw if accessor.prev is Nothing, so a preceding element must already be
			' resolved.
			If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnableDrilldown As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim pivottable As Object = accessor.prev.result.Obj
				' Because pivottable is typed Object, this member access is late-bound and
				' resolved at run time, which requires Option Strict Off.
				pivottable.EnableDrilldown = newEnableDrilldown
				' The assignment yields the subject object rather than the flag, so the element
				' stays a pivot table.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim pivottable As Object = accessor.prev.result.Obj
				Dim enableDrilldown As Object = pivottable.EnableDrilldown
				accessor.result = BooleanType.Result(enableDrilldown)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
