' Exposes the NoteText method of an Excel range to scripts as the resolver "excel.notetext",
' returning the note text as a string. InitializeMetadata declares three Object-typed parameters
' named Text, Start and Length on a single action. That action only accepts a preceding element
' whose result carries the Excel range type id. Execute picks the NoteText overload by how many
' parameters the accessor holds, from none up to three, so trailing arguments can be left out.
' Whatever the call returns is converted with CStr and wrapped as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class NoteTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_range_notetext = New action_range_notetext(0)
        Dim param As ElementResolverParameter = Nothing
        ' All three are declared with ObjectType.Id, so the metadata sets no narrower type on
        ' them. Their order Text, Start, Length must stay aligned with param1, param2, param3 in
        ' Execute.
        param = New ElementResolverParameter("Text", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Start", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Length", ObjectType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NoteText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.notetext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "notetext"
        End Get
    End Property
    Public Class action_range_notetext
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Admits the element only when the previous result has the Excel range type id; any other
        ''' subject returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Branches are tested from zero parameters upward, and only the first matching count
            ' runs. For example, a call supplying Text and Start reaches Has2Params and invokes
            ' NoteText(param1, param2), leaving Length unspecified.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.NoteText()
                ' CStr turns the returned object into a String before StringType.Result wraps it;
                ' the same conversion is repeated in every branch.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                ' Each supplied parameter is parsed with ScriptUtils.ParseAccessorParam before the
                ' call, in the same way in each branch.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = subject.NoteText(param1)
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = subject.NoteText(param1, param2)
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = subject.NoteText(param1, param2, param3)
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If

            ' If none of the four counts matches, no branch sets a result or marks the accessor
            ' resolved, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class
