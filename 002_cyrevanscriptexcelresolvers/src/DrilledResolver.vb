' Exposes the Drilled property of a treeview control subject to scripts, for both reading and
' writing. The MEF-exported resolver registers a single action. That action claims an access when
' the previous result's TypeId is ExcelTreeviewControlType.ID, then reads or assigns Drilled on
' the object that result holds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DrilledResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		' Only one subject type is supported, so only one action is registered.
		Dim a1 As New action_treeviewcontrol_drilled(0)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Drilled"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelTreeviewControlType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result is declared as a generic Object type, not a specific scalar type.
			Return ObjectType.ID
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.drilled"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "drilled"
		End Get
	End Property

	Public Class action_treeviewcontrol_drilled
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("treeviewcontrol", attributes, ExcelTreeviewControlType.ID, ObjectType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTreeviewControlType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Accepts any value through AnyVal, passes it through UndoubleQuotes, and holds it
				' as a String before the assignment.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim result = accessor.prev.result.Obj

				result.[Drilled] = val
				' After a set, the treeview control remains the result, so the expression still
				' refers to the control.
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[Drilled]
				' After a get, Drilled is wrapped with ObjectType.Result, matching the declared
				' ObjectType result.
				accessor.result = ObjectType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

End Class
