' Resolves msoBalloonButtonRetry, a constant of the balloon-button type, to the integer -7. The
' resolver class publishes its name and type ids for lookup, and its single nested action does the
' work. CanHandle admits only calls with no arguments, and Execute then writes the fixed result
' into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Export registers this type with MEF as an IElementResolver, which is how it becomes available
''' without code elsewhere naming it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonRetryResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonRetry"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype.msoballoonbuttonretry"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Each constant resolver here reports the key "constant", unlike the type resolver, which uses
    ''' its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' For example, a script that uses this name with no arguments receives an integer
            ' result holding -7.
            _result = IntegerType.Result(-7)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class
