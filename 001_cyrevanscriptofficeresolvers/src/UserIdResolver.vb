' Gives scripts read access to the UserId of a user permission object. The MEF-exported resolver
' has a single action, which is chosen when the previous step's TypeId is
' OfficeUserPermissionType. Its Execute reads UserId by late binding and wraps the value as a
' String result. It has no separate path for assignments.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserIdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_userpermission_userid(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserId"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeUserPermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The resolver has one subject and one String result, mirrored by the action's
            ' constructor arguments.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.userid" is the shared id, and TypeId returns it for instances too.
            Return "office.userid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserIdResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "userid"
        End Get
    End Property

    Public Class action_userpermission_userid
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The match is on the previous result's type only. The resolver, scope and context
            ' arguments play no part.
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch: Execute reads UserId whatever the accessor's mode.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' UserId is bound at run time on an Object. A wrapped object lacking it throws here,
            ' before resolved is set.
            Dim value As Object = prevObj.UserId
            accessor.result = StringType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
