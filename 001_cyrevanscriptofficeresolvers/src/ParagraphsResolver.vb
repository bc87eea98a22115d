' Adds a script element named Paragraphs that takes a TextRange2 value and two arguments and
' returns another TextRange2. InitializeMetadata builds one action and declares two object-typed
' parameters on it. At run time, Execute parses accessor.param1 and accessor.param2 and passes
' them in that order to the subject's Paragraphs member. The result keeps the subject's type id,
' so further TextRange2 elements can be chained after it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ParagraphsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The two parameters are added in order, and that order matches the param1 and param2 read in
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_textrange2_paragraphs = New action_textrange2_paragraphs(0)
        ' Both parameters have an empty name and the generic object type id, so this metadata does
        ' not restrict what kind of value is accepted.
        Dim param1 = New ElementResolverParameter("", ObjectType.Id, False)
        action_textrange2_paragraphs.Add(param1)
        Dim param2 = New ElementResolverParameter("", ObjectType.Id, False)
        action_textrange2_paragraphs.Add(param2)
        _actions.Add(action_textrange2_paragraphs)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Paragraphs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.paragraphs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "paragraphs"
        End Get
    End Property

    Public Class action_textrange2_paragraphs
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        ''' <summary>
        ''' The choice rests only on the previous result being a TextRange2; the other arguments are
        ''' not read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj_subject = accessor.prev.result.Obj
            ' Each raw accessor argument goes through ScriptUtils.ParseAccessorParam before use,
            ' so the Paragraphs member receives the parsed values rather than the raw script text.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim obj_result = obj_subject.Paragraphs(param1, param2)
            ' The result is wrapped as TextRange2, the same type as the subject, which is why
            ' ResultTypeIds and SubjectTypeIds both return that id.
            accessor.result = OfficeTextRange2Type.Result(obj_result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
