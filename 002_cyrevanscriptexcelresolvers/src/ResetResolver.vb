' Calls Reset on a routing slip and returns whatever that call yields as a generic object result.
' The class is exported through MEF as an IElementResolver, with one action bound to the routing
' slip type. Unlike the ResetColors and ResetAllPageBreaks resolvers, which return an empty
' result, this one keeps the call's return value wrapped by ObjectType.Result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ResetResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Reset"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRoutingSlipType.Id
        End Get
    End Property

    ''' <summary>
    ''' Because the result type is ObjectType rather than a specific type, the result's type id says
    ''' nothing about the shape of the returned value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.reset"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "reset"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_routingslip_reset = New action_routingslip_reset(0)
        _actions.Add(action_routingslip_reset)
    End Sub
    Public Class action_routingslip_reset
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim routingslip As Object = accessor.prev.result.Obj
            ' Even without parentheses, the late-bound member is still invoked at run time, and
            ' whatever it returns is captured in result.
            Dim result = routingslip.Reset
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
