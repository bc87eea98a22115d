Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Export registers the class under the IElementResolver contract, so MEF composition can discover
''' it alongside the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ScopeFoldersResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action is registered with no attribute flags, so this resolver has exactly one way to
    ''' resolve a subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_scopefolder_scopefolders As New action_scopefolder_scopefolders(ResolverActionAttributes.None)
        _actions.Add(action_scopefolder_scopefolders)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "ScopeFolders"
        End Get
    End Property
    ''' <summary>
    ''' A scope folder is the accepted subject and a folders collection is the result; the action's
    ''' constructor repeats both ids.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeScopeFolderType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeScopeFoldersType.Id
        End Get
    End Property
    ''' <summary>
    ''' The id "office.scopefolders" is exposed once as a shared property and again through TypeId
    ''' for instance callers.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.scopefolders"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "scopefolders"
        End Get
    End Property
    ''' <summary>
    ''' Accepts the scope folder produced by ScopeFolderResolver and returns its ScopeFolders
    ''' collection. This is a read with no parameters.
    ''' </summary>
    Public Class action_scopefolder_scopefolders
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the key "scopefolder" together with the same subject and result type ids that
            ' the resolver itself declares.
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, OfficeScopeFoldersType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a scope folder subject is accepted; every other type id declines.
            If (accessor.prev.result.TypeId = OfficeScopeFolderType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous step's object is taken as the subject, and its ScopeFolders member
            ' becomes this step's value.
            Dim subject = accessor.prev.result.Obj
            Dim val = subject.ScopeFolders
            ' Wrapped with the folders collection type declared in ResultTypeIds.
            accessor.result = OfficeScopeFoldersType.Result(val)
            ' The wrapped collection is stored on the accessor and flagged resolved before it is
            ' returned, so a later step can read it through accessor.prev.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
