' Exposes RepublishPost on IBlogExtensibility objects to the script engine as an MEF-exported
' IElementResolver. InitializeMetadata registers one action described by ten parameters. The
' nested action accepts a step whose previous result has the IBlogExtensibility type Id. Execute
' parses all ten accessor parameters, forwards them positionally to RepublishPost and yields an
' empty result, so the call is made for its effect and hands nothing on to later steps.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RepublishPostResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        '-------------------------------------------------
        '现在以_actions中添加所有的属性支持
        Dim a0 As New action_iblogextensibility_republishpost(0)
        ' The ten descriptors follow the positional order used in Execute, param1 through param10;
        ' the eighth has no name and is typed Object.
        Dim p0 = New ElementResolverParameter("Account", StringType.Id, False)
        a0.Add(p0)
        Dim p1 = New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
        a0.Add(p1)
        Dim p2 = New ElementResolverParameter("Document", ObjectType.Id, False)
        a0.Add(p2)
        Dim p3 = New ElementResolverParameter("PostID", StringType.Id, False)
        a0.Add(p3)
        Dim p4 = New ElementResolverParameter("xHTML", StringType.Id, False)
        a0.Add(p4)
        Dim p5 = New ElementResolverParameter("Title", StringType.Id, False)
        a0.Add(p5)
        Dim p6 = New ElementResolverParameter("DateTime", StringType.Id, False)
        a0.Add(p6)
        Dim p7 = New ElementResolverParameter("", ObjectType.Id, False)
        a0.Add(p7)
        Dim p8 = New ElementResolverParameter("Draft", BooleanType.Id, False)
        a0.Add(p8)
        Dim p9 = New ElementResolverParameter("PublishMessage", StringType.Id, False)
        a0.Add(p9)
        ' This is the only action the resolver registers, and it is created with a zero attributes
        ' value.
        _actions.Add(a0)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "RepublishPost"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeIBlogExtensibilityType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.republishpost"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "republishpost"
        End Get
    End Property

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_iblogextensibility_republishpost
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Decides purely on the type Id of the previous step's result; scope, context and the
        ''' supplied parameters are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' No argument-count check is made here: param1 through param10 are each parsed and
            ' passed on every execution.
            Dim subject = accessor.prev.result.Obj
            Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim p6 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim p7 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim p8 = ScriptUtils.ParseAccessorParam(accessor.param9)
            Dim p9 = ScriptUtils.ParseAccessorParam(accessor.param10)
            ' Called as a statement, so any value RepublishPost returns is discarded.
            subject.RepublishPost(p0, p1, p2, p3, p4, p5, p6, p7, p8, p9)
            ' The step resolves to EmptyType.Result, matching the EmptyType result Id declared
            ' above, so later steps see an empty value rather than the blog object.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
