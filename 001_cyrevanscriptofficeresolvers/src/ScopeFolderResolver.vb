' Exposes the ScopeFolder property of a search scope as a script element, exported through MEF as
' an IElementResolver. The single action registered in InitializeMetadata takes no parameters. It
' accepts only a previous result whose type id is the search scope type, and it wraps the property
' value in the scope folder type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class ScopeFolderResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_searchscope_scopefolder As New action_searchscope_scopefolder(ResolverActionAttributes.None)
        _actions.Add(action_searchscope_scopefolder)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "ScopeFolder"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSearchScopeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeScopeFolderType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.scopefolder"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "scopefolder"
        End Get
    End Property
    Public Class action_searchscope_scopefolder
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same values the outer class
            ' reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("searchscope", attributes, OfficeSearchScopeType.Id, OfficeScopeFolderType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSearchScopeType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute only reads ScopeFolder; unlike the SchemaCollection action, it has no
        ''' isSettingValue branch.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim val = subject.ScopeFolder
            ' Wrapping the value with OfficeScopeFolderType lets the next element in the chain be
            ' matched against the scope folder type.
            accessor.result = OfficeScopeFolderType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
