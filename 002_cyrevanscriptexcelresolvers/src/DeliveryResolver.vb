' Gives scripts read and write access to the Delivery setting of a routing slip. One action is
' registered, and it accepts a step whose previous result is a routing slip. It then assigns the
' supplied value or reads the current one, depending on whether the accessor is in setting mode.
' Reads come back wrapped as the routing-slip delivery type, while writes leave the routing slip
' itself as the step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DeliveryResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_routingslip_delivery As New action_routingslip_delivery(0)
        _actions.Add(action_routingslip_delivery)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Delivery"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRoutingSlipType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlRoutingSlipDeliveryType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.delivery"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "delivery"
        End Get
    End Property

    Public Class action_routingslip_delivery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ExcelXlRoutingSlipDeliveryType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects the write path; every other call is treated as a read.
            If (accessor.isSettingValue) Then
                Dim av = accessor.prev.result.Obj
                ' The script value is taken from AnyVal, cast to String, and passed through
                ' ScriptUtils.UndoubleQuotes before the assignment below.
                Dim ax = CType(accessor.value.AnyVal, String)
                ax = ScriptUtils.UndoubleQuotes(ax)
                av.Delivery = ax
                ' Reusing the previous result keeps the routing slip as this step's value, so the
                ' setter evaluates to the slip itself rather than to the assigned delivery value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim av = accessor.prev.result.Obj
                Dim ax = av.Delivery
                accessor.result = ExcelXlRoutingSlipDeliveryType.Result(ax)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
