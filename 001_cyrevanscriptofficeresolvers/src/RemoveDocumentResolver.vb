' Lets a script call RemoveDocument on a shared workspace object. The outer class declares a
' SharedWorkspace subject and an empty result type, and InitializeMetadata registers one action.
' CanHandle admits the element only when the previous result carries the shared workspace type id.
' Execute calls RemoveDocument late-bound with no arguments, then records an empty result and
' marks the element resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver lets a composition container locate the class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RemoveDocumentResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared, so RemoveDocument is invoked with no arguments.
        MyClass._actions.Add(New action_sharedworkspace_removedocument(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RemoveDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.removedocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemoveDocumentResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "removedocument"
        End Get
    End Property

    ' Nested Types
    Public Class action_sharedworkspace_removedocument
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject type as the Refresh action; the element name in the metadata is what
            ' separates the two.
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared; the other arguments are unused.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound call on Object; a failure propagates before resolved is set.
            Call subject.RemoveDocument()

            ' Empty result in place of the workspace, matching ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
