' Exposes a Find member on text-range values to the script engine and runs it through Find on the
' wrapped object. InitializeMetadata declares a search text, an unnamed object argument and two
' tri-state flags on a single action. CanHandle accepts only a text range from the preceding link.
' Execute passes two to four parsed arguments positionally and wraps the returned range with the
' same type id as its subject, so Find results can be chained into further range members.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FindResolver
	Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           Dim action_textrange2_find As New action_textrange2_find(0)

           Dim param_FindWhat As New ElementResolverParameter("FindWhat", StringType.Id, False)
           action_textrange2_find.Add(param_FindWhat)
           ' This parameter has an empty name but still holds the second position; Execute carries
           ' it through as unnamedParam between FindWhat and MatchCase.
           Dim param_ As New ElementResolverParameter("", ObjectType.Id, False)
           action_textrange2_find.Add(param_)
           ' MatchCase and WholeWords are typed with the tri-state id rather than a boolean id.
           Dim param_MatchCase As New ElementResolverParameter("MatchCase", OfficeMsoTriStateType.Id, False)
           action_textrange2_find.Add(param_MatchCase)
           Dim param_WholeWords As New ElementResolverParameter("WholeWords", OfficeMsoTriStateType.Id, False)
           action_textrange2_find.Add(param_WholeWords)
           _actions.Add(action_textrange2_find)
       End Sub

       #Region "FindResolver"

       Public Overrides ReadOnly Property Name As String
		Get
			Return "Find"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeTextRange2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeTextRange2Type.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			 Return "office.find"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			 Return Id
		End Get
	End Property

	#End Region

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "find"
           End Get
       End Property

       #Region "Actions"

	Public Class action_textrange2_find
	    Inherits ElementResolverAction
	    Public Sub New(attributes As ResolverActionAttributes)
	        MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
		End Sub

		#Region "Handles"

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               ' The test compares type ids only, so any value tagged as a text range is accepted
               ' whatever object it wraps.
               If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                   Return True
               Else
                   Return False
               End If
		End Function

		#End Region

		#Region "Execute"

		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' The branches start at two arguments, because the search text and the unnamed
               ' value are both always forwarded. With zero or one argument, or any other count,
               ' no branch runs, resolved is left untouched and the accessor's existing result is
               ' returned.
               If accessor.Has2Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim FindWhat = ParseAccessorParam(accessor.param1)
                   Dim unnamedParam = ParseAccessorParam(accessor.param2)
                   ' For example, Find("abc", x) parses both arguments and calls
                   ' subjectObj.Find(parsed "abc", parsed x), leaving MatchCase and WholeWords out
                   ' of the call.
                   Dim resultObj As Object = subjectObj.Find(FindWhat, unnamedParam)
                   ' Subject and result share one type id, so the next link's CanHandle for a
                   ' text-range member accepts this result.
                   accessor.result = OfficeTextRange2Type.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has3Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim FindWhat = ParseAccessorParam(accessor.param1)
                   Dim unnamedParam = ParseAccessorParam(accessor.param2)
                   Dim MatchCase = ParseAccessorParam(accessor.param3)
                   Dim resultObj As Object = subjectObj.Find(FindWhat, unnamedParam, MatchCase)
                   accessor.result = OfficeTextRange2Type.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has4Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim FindWhat = ParseAccessorParam(accessor.param1)
                   Dim unnamedParam = ParseAccessorParam(accessor.param2)
                   Dim MatchCase = ParseAccessorParam(accessor.param3)
                   Dim WholeWords = ParseAccessorParam(accessor.param4)
                   Dim resultObj As Object = subjectObj.Find(FindWhat, unnamedParam, MatchCase, WholeWords)
                   accessor.result = OfficeTextRange2Type.Result(resultObj)
                   accessor.resolved = True
               End If

			Return accessor.result
		End Function

		#End Region
	End Class

	#End Region

End Class
