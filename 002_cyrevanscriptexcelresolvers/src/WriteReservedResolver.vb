' Exposes WriteReserved on Excel workbook values to the script engine. The class is exported
' through MEF as an IElementResolver, and InitializeMetadata registers a single action with no
' parameters. That action accepts an accessor only when the previous element resolved to a
' workbook, calls WriteReserved on that object late-bound, and stores the outcome as a Boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class WriteReservedResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_workbook_writereserved(0)
		_actions.Add(action)
	End Sub

	Public Class action_workbook_writereserved
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only the type id of the preceding result decides this; the resolver, scope and
			' context arguments play no part.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			Dim act As Object = accessor.prev.result.Obj
			' act is typed Object, so the call is bound at run time, and a subject lacking this
			' member fails only when executed.
			Dim ret As Object = act.WriteReserved()
			accessor.result = BooleanType.Result(ret)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "WriteReserved"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.writereserved"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "writereserved"
		End Get
	End Property
End Class
