' Adds a SetupBlogAccount script element for an Office IBlogExtensibility subject.
' InitializeMetadata declares five parameters on a single action. When the previous result has the
' blog extensibility type, Execute parses param1 through param5 in order and forwards them to
' SetupBlogAccount on that result's object. It then leaves an empty, resolved result on the
' accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SetupBlogAccountResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The parameters are declared in the same order in which Execute passes param1 through param5
    ''' to SetupBlogAccount, so keep the two lists in step when editing either one.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_iblogextensibility_setupblogaccount(0)
        action.Add(New ElementResolverParameter("Account", StringType.Id, False))
        action.Add(New ElementResolverParameter("ParentWindow", IntegerType.Id, False))
        action.Add(New ElementResolverParameter("Document", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("NewAccount", BooleanType.Id, False))
        action.Add(New ElementResolverParameter("ShowPictureUI", BooleanType.Id, False))
        MyBase._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetupBlogAccount"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeIBlogExtensibilityType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.setupblogaccount"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setupblogaccount"
        End Get
    End Property

    Public Class action_iblogextensibility_setupblogaccount
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matches only a previous result whose type id equals the blog extensibility id, which is
        ''' the same id this resolver reports in SubjectTypeIds.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Each raw accessor parameter is parsed before use, and the parsed values go to the
            ' call positionally, so value1 is Account and value5 is ShowPictureUI.
            Dim value1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim value2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim value3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim value4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim value5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            subject.SetupBlogAccount(value1, value2, value3, value4, value5)
            ' SetupBlogAccount produces nothing to keep, so the accessor gets the empty result and
            ' is marked resolved before returning.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
