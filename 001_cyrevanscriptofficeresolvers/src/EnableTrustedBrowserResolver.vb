' Lets script code read or write the EnableTrustedBrowser property of a permission object. The
' class is exported through MEF as an IElementResolver so that a composition container can find
' it. InitializeMetadata registers a single action. When an access follows a step whose result is
' of the permission type, that action's CanHandle accepts it. Execute then writes the property
' from the script value or reads it back as a boolean result, and marks the accessor resolved
' either way.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 将权限设置或返回到默认。必选。TriState。MsoTriState常量之一。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableTrustedBrowserResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action, so this resolver can only answer for permission subjects; the
    ''' action reports the same subject and result type ids as the properties below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim __action_permission_enabletrustedbrowser As New action_permission_enabletrustedbrowser(0)
        _actions.Add(__action_permission_enabletrustedbrowser)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableTrustedBrowser"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Keep this id in step with the one that CanHandle compares against, or the resolver
            ' would advertise a subject that its action never accepts.
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.enabletrustedbrowser"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enabletrustedbrowser"
        End Get
    End Property

    Public Class action_permission_enabletrustedbrowser : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice rests only on the type id of the preceding step's result; scope, context
            ' and the resolver argument are ignored.
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean value is taken from accessor.value and stripped of surrounding
                ' double quotes, leaving a String.
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                ' This assignment is late-bound on an Object, so the property is looked up and the
                ' String is handed over when the code runs, not when it compiles.
                __ctrl.EnableTrustedBrowser = arg_value

                ' A set evaluates to the permission object itself rather than to the new value, so
                ' the chain continues from the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabletrustedbrowser value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.EnableTrustedBrowser

                ' A read wraps whatever the object returns as a boolean-typed result for the next
                ' step.
                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
