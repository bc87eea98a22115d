Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ExpirationDateResolver
    Inherits AbstractOfficeResolver

    Public Class action_userpermission_expirationdate
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a user permission result is accepted.
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            Dim _expirationdate As String

            ' The assignment branch returns the previous result itself, so a chained access
            ' continues on the same permission object rather than on the date.
            If accessor.isSettingValue Then
                '类型系统字段
                _expirationdate = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                obj = accessor.prev.result.Obj
                ' Late-bound assignment; if the underlying object rejects the value, the exception
                ' escapes before resolved is set.
                obj.ExpirationDate = _expirationdate
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                obj = accessor.prev.result.Obj
                ' The read value is not converted; ObjectType wraps whatever the property returns.
                Dim expirationdate = obj.ExpirationDate
                accessor.result = ObjectType.Result(expirationdate)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, ObjectType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_userpermission_expirationdate
        action = New action_userpermission_expirationdate(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExpirationDate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeUserPermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType is declared as the result even though an assignment returns the
            ' permission result instead.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.expirationdate"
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
    Private Const _imageKeys As String = "expirationdate"

End Class
