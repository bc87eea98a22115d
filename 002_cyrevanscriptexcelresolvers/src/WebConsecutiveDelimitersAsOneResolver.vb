' Lets scripts read and assign the WebConsecutiveDelimitersAsOne flag of an Excel QueryTable. The
' exported resolver declares a QueryTable subject and a Boolean result, and registers one action
' during InitializeMetadata. CanHandle accepts a step only when the preceding result is a
' QueryTable. Execute then sets or reads the property on its underlying object through late
' binding. A read is wrapped as a Boolean result, while a write passes the QueryTable result
' through so further steps can act on the same table.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The Export attribute makes the class discoverable by MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebConsecutiveDelimitersAsOneResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' One action holds the QueryTable-to-Boolean mapping, and it is flagged ReadWrite to match
		' the two branches of Execute.
		Dim action_querytable_webconsecutivedelimitersasone As _
			New action_querytable_webconsecutivedelimitersasone(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webconsecutivedelimitersasone)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name is the exact member that Execute accesses on the QueryTable object.
			Return "WebConsecutiveDelimitersAsOne"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The Boolean id both describes the resolver's output and matches the type used to
			' wrap a read value.
			Return BooleanType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webconsecutivedelimitersasone"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId delegates to the shared Id, so both report the same string.
			Return WebConsecutiveDelimitersAsOneResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webconsecutivedelimitersasone"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webconsecutivedelimitersasone
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids must stay in step with SubjectTypeIds and ResultTypeIds
			' above.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' The match rests solely on the previous result's type id, and the other arguments are
			' ignored.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The script value is read through BooleanVal and then turned into a String by
				' ScriptUtils.UndoubleQuotes. The property therefore receives a string, and any
				' conversion back to a Boolean happens in the late-bound assignment.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim obj As Object = accessor.prev.result.Obj
				' Late binding on an Object variable means the member and the value conversion are
				' both checked only at run time.
				obj.WebConsecutiveDelimitersAsOne = value

				' After a write the step's result is the QueryTable itself, not the assigned flag.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebConsecutiveDelimitersAsOne

				' A read is wrapped as a Boolean so later steps see BooleanType.Id.
				accessor.result = BooleanType.Result(res)
			End If

			' Both the set and get branches end here, marking the step resolved before the result
			' is returned.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
