' Lets scripts call SearchHelp on an assistance object, exported through MEF as an
' IElementResolver. InitializeMetadata registers one action with two parameters: a string query
' and an object value. Execute converts both accessor parameters, calls SearchHelp on the subject
' and yields an empty result, so the element is used only for its effect.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class SearchHelpResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' The query is added first so that the positional order matches Execute, which reads the query
    ''' from param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_iassistance_searchhelp As New action_iassistance_searchhelp(ResolverActionAttributes.None)
        Dim p1 As IElementResolverParameter = New ElementResolverParameter("Query", StringType.Id, False)
        action_iassistance_searchhelp.Add(p1)
        ' The second parameter is registered without a name and typed as an object. Execute reads
        ' it from param2 and passes it as the second argument of SearchHelp.
        Dim p0 As IElementResolverParameter = New ElementResolverParameter("", ObjectType.Id, False)
        action_iassistance_searchhelp.Add(p0)
        _actions.Add(action_iassistance_searchhelp)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "SearchHelp"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIAssistanceType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.searchhelp"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "searchhelp"
        End Get
    End Property
    Public Class action_iassistance_searchhelp
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iassistance", attributes, OfficeIAssistanceType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeIAssistanceType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim Query = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Millisecondsuntildehighlighted = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Any value SearchHelp might return is not kept; the element always resolves to
            ' EmptyType.
            subject.SearchHelp(Query, Millisecondsuntildehighlighted)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
