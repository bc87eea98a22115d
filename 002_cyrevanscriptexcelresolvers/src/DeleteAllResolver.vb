' Gives scripts a DeleteAll element that serves two Excel subjects: server-viewable-item
' collections and user access lists. InitializeMetadata registers one action per subject. Each
' action claims a step only when the previous result carries its own type id, then calls DeleteAll
' on the wrapped object through late binding. Neither action declares parameters. Both yield an
' empty result, so no value from the deletion is available to a following step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DeleteAllResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are built with Nothing for their attributes; they differ only in the
        ' subject type id they accept.
        Dim action1 As New action_serverviewableitems_deleteall(Nothing)
        Me._actions.Add(action1)

        Dim action2 As New action_useraccesslist_deleteall(Nothing)
        Me._actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DeleteAll"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma into one string, matching the two
            ' actions registered above. Adding a subject means registering another action and
            ' extending this list.
            Return ExcelServerViewableItemsType.Id & "," & ExcelUserAccessListType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This is also the result type each action passes to its base constructor.
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.deleteall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "deleteall"
        End Get
    End Property

    Public Class action_serverviewableitems_deleteall
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching on the server-viewable-items id alone keeps this action from taking steps
            ' meant for the user-access-list action.
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 As Object = accessor.prev.result.Obj
            ' Any value DeleteAll returns is discarded.
            obj1.DeleteAll()

            ' The empty result tells the chain there is nothing further to act on.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Class action_useraccesslist_deleteall
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("useraccesslist", attributes, ExcelUserAccessListType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This is the same test as in the other action but against the user-access-list id, so
            ' each subject reaches only its own action.
            If accessor.prev.result.TypeId = ExcelUserAccessListType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 As Object = accessor.prev.result.Obj
            obj1.DeleteAll()

            ' The result is empty here too, so both subjects end a chain the same way.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
