' Lets a script call RemoveAll on a permission object. The outer class advertises a Permission
' subject and an empty result type, and InitializeMetadata registers the single action. CanHandle
' accepts the element only when the previous chain result has the permission type id. Execute then
' calls RemoveAll late-bound, stores an empty result and marks the element resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver for discovery by composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RemoveAllResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        ' One action, no attributes, no parameters; RemoveAll is invoked with no arguments.
        MyClass._actions.Add(New action_permission_removeall(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RemoveAll"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.removeall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemoveAllResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "removeall"
        End Get
    End Property

    ' Nested Types
    Public Class action_permission_removeall
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked; resolver, scope and context are
            ' ignored.
            If (accessor.prev.result.TypeId = OfficePermissionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound call on Object; an exception from the subject escapes before the result
            ' is set.
            Call subject.RemoveAll()

            ' The permission object is not passed on; the element's value becomes the empty
            ' result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
