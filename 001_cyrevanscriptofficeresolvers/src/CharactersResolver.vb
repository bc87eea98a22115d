' Adds a two-argument script member, "Characters", to Office TextRange2 values, exported through
' MEF as an IElementResolver. InitializeMetadata registers one action with two unnamed parameters.
' CanHandle accepts only a preceding TextRange2 result. Execute parses both arguments, calls
' Characters on the range and wraps the returned object as another TextRange2. Because the result
' type equals the subject type, the output can feed any resolver whose subject is TextRange2,
' including this one again.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class CharactersResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textrange2_characters(ResolverActionAttributes.None)
        ' Both parameters have an empty name and are typed as ObjectType rather than a specific
        ' numeric type. Execute reads them as accessor.param1 and accessor.param2, in registration
        ' order.
        Dim param1 As New ElementResolverParameter("", ObjectType.Id, False)
        action1.Add(param1)
        Dim param2 As New ElementResolverParameter("", ObjectType.Id, False)
        action1.Add(param2)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Characters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id

        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result id equals the subject id, which is what allows a Characters result to
            ' pass this action's CanHandle on a further call.
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.characters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "characters"
        End Get
    End Property

    Public Class action_textrange2_characters
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", _
                        attributes, _
                        OfficeTextRange2Type.Id, _
                        OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId is exactly the TextRange2 id.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                ' Each argument is parsed separately and passed by position, so p1 and p2 must
                ' keep this order when calling Characters.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v As Object = .Characters(p1, p2)
                ' The returned range is wrapped under the TextRange2 id. There is no
                ' isSettingValue branch, so an assignment form simply performs this read.
                accessor.result = OfficeTextRange2Type.Result(v)
                accessor.resolved = True
            End With

            Return accessor.result
        End Function

    End Class

End Class
