' Exposes the WarpFormat property of an Excel TextFrame2 to the script engine, for both reading
' and assignment. The exported resolver describes its mapping through metadata properties and
' registers one nested action in InitializeMetadata. That action's CanHandle accepts a step only
' when the previous step produced a TextFrame2 result. Execute then reads or writes the property
' on that result's underlying object through late binding. A read is wrapped as the Office
' warp-format type, while a write hands back the TextFrame2 result itself.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The MEF Export lets a composition container find this class as an IElementResolver, with no
''' explicit registration elsewhere.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WarpFormatResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' A single action carries the whole TextFrame2-to-warp-format mapping, and it is flagged
		' ReadWrite to match the two branches in Execute.
		Dim action_textframe2_warpformat As New action_textframe2_warpformat(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_textframe2_warpformat)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name is the same member that Execute reads and writes on the Excel object.
			Return "WarpFormat"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The subject and result ids here repeat the pair passed to the action's base
			' constructor, so a change to one must be made to both.
			Return ExcelTextFrame2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeMsoWarpFormatType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.warpformat"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId forwards to the shared Id, so the instance and static views of the id cannot
			' drift apart.
			Return WarpFormatResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "warpformat"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_textframe2_warpformat
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The type ids given here must agree with the id CanHandle tests and the type Execute
			' wraps its read result in.
			MyBase.new("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoWarpFormatType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Only the type id of the preceding result decides the match; the scope and context
			' arguments play no part.
			If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The assigned value is taken through AnyVal and converted to a String by
				' ScriptUtils.UndoubleQuotes. Any conversion to the property's own type is left to
				' the late-bound assignment below.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

				Dim obj As Object = accessor.prev.result.Obj
				' obj is typed Object, so the member is looked up at run time on the COM object,
				' and a bad value fails here instead of at compile time.
				obj.WarpFormat = value

				' A write yields the TextFrame2 result unchanged rather than the new value, so a
				' chain continues on the same subject.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WarpFormat

				' Wrapping the read value in the warp-format type lets later steps match on that
				' type id.
				accessor.result = OfficeMsoWarpFormatType.Result(res)
			End If

			' Both branches reach this flag, so the step counts as resolved whether it read or
			' wrote.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
