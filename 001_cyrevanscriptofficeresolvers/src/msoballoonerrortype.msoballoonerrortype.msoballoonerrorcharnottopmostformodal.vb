' Supplies msoBalloonErrorCharNotTopmostForModal as a balloon-error-type constant with the integer
' value 10. The outer class carries the lookup name, the subject and result type ids, and the
' image key. Its nested action handles the name only when no arguments are present, then writes
' the result into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorCharNotTopmostForModalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action flagged Constant is registered, so the only form shown takes no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorCharNotTopmostForModal"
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
            Return "office.msoballoonerrortype.msoballoonerrorcharnottopmostformodal"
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
            ' The subject and result type ids here must agree with SubjectTypeIds and
            ' ResultTypeIds on the outer class.
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' For example, referencing the name with no arguments gives an integer result of 10,
            ' unaffected by scope or context.
            _result = IntegerType.Result(10)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
