' Resolves the name msoBalloonErrorOther, used on a balloon-error-type subject, to the integer 1.
' Metadata on the outer class identifies the element. The nested action, added in
' InitializeMetadata, evaluates it only when no arguments are given.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF's Export attribute publishes the class under the IElementResolver contract so that a
''' composition container can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorOtherResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorOther"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonerrortype.msoballoonerrorother"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor takes the action name, the attributes, the subject type id and
            ' the result type id, in that order, matching the outer properties.
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes Has0Params false, and the action then declines the call.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' For example, a bare reference produces an integer result of 1 regardless of scope or
            ' context.
            _result = IntegerType.Result(1)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
