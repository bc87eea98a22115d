' Gets or sets the Permission value of an Office UserPermission object from the previous script
' element, exposed to scripts as an integer. One action is registered, and Execute branches on
' whether the script is assigning. A set writes the script's integer to the object and keeps the
' UserPermission as the result so further members apply to it. A get reads the value and wraps it
' as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PermissionResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_userpermission_permission As New action_userpermission_permission( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_userpermission_permission)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Permission"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeUserPermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer is the declared result for reads; a write hands back the subject instead.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.permission"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "permission"
        End Get
    End Property

    Public Class action_userpermission_permission
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a result carrying the UserPermission type id is accepted.
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment in the script from a plain read of the
            ' member.
            If accessor.isSettingValue Then
                ' The script's integer is turned into text, so 3 becomes "3", and that text goes
                ' through UndoubleQuotes before being assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim sm As Object = accessor.prev.result.Obj
                ' The assignment binds at run time on the Object, with the string from the line
                ' above as the new value.
                sm.Permission = value

                ' A set returns the UserPermission itself rather than the value written, so the
                ' script can keep acting on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sm As Object = accessor.prev.result.Obj
                Dim ret = sm.Permission()

                ' A read wraps the raw late-bound return as an integer result.
                accessor.result = cyrevan.script.common.IntegerType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
