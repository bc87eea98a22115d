' Exposes a script step that creates a picture account on an Office blog-picture extensibility
' object produced by the previous step. InitializeMetadata registers one nested action with four
' declared parameters. CanHandle accepts the step only when the prior result carries the subject
' type id. Execute forwards the four parsed accessor parameters to that object and yields an empty
' result. The Export attribute makes the class discoverable through MEF as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CreatePictureAccountResolver : Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in the order Account, BlogProvider, ParentWindow, Document, the
        ' same order in which Execute passes param1 to param4 to CreatePictureAccount.
        Dim action As New action_iblogpictureextensibility_createpictureaccount(ResolverActionAttributes.None)

        Dim ptAccount As New ElementResolverParameter("Account", StringType.Id, False)
        action.Add(ptAccount)

        Dim ptBlogProvider As New ElementResolverParameter("BlogProvider", StringType.Id, False)
        action.Add(ptBlogProvider)

        Dim ptParentWindow As New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
        action.Add(ptParentWindow)

        Dim ptDocument As New ElementResolverParameter("Document", ObjectType.Id, False)
        action.Add(ptDocument)

        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CreatePictureAccount"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIBlogPictureExtensibilityType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.createpictureaccount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createpictureaccount"
        End Get
    End Property

    Public Class action_iblogpictureextensibility_createpictureaccount : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iblogpictureextensibility", attributes, OfficeIBlogPictureExtensibilityType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared, so any object tagged with the
            ' subject type passes.
            If accessor.prev.result.TypeId = OfficeIBlogPictureExtensibilityType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' pis is typed Object, so the CreatePictureAccount call below is late-bound; a target
            ' lacking that member raises MissingMemberException at run time.
            Dim pis As Object = accessor.prev.result.Obj

            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

            pis.CreatePictureAccount(param1, param2, param3, param4)

            ' The empty result matches ResultTypeIds, and resolved is set before the result is
            ' returned.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
