Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FilesResolver
    Inherits AbstractOfficeResolver

    Public Class action_sharedworkspace_files
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact match on the shared workspace type id; any other previous result is declined.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' Files is looked up at run time on the Object, so a missing member throws before
            ' anything is resolved.
            Dim files = obj.Files
            ' The collection is wrapped as returned, without copying.
            accessor.result = OfficeSharedWorkspaceFilesType.Result(files)
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, OfficeSharedWorkspaceFilesType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_sharedworkspace_files
        action = New action_sharedworkspace_files(0)
        ' Registered with 0 as its attributes; the subject and result ids match SubjectTypeIds and
        ' ResultTypeIds.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Files"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeSharedWorkspaceFilesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared identifier, also reported through TypeId.
            Return "office.files"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "files"

End Class
