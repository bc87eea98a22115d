' Reads the Status of an Excel routing slip for the script engine. The MEF-exported resolver
' registers one action. That action applies when the previous step's result is typed as a routing
' slip. It fetches Status by late binding and wraps the raw value in the routing-slip status type
' without any conversion.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class StatusResolver
    Inherits AbstractExcelResolver

    Public Class action_routingslip_status
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ExcelXlRoutingSlipStatusType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Acceptance depends only on the previous result's type id, not on the object carried
            ' with it.
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The variable name app is shared with the application resolvers, but here it holds
            ' the routing slip object.
            Dim app As Object = accessor.prev.result.Obj
            Dim value As Object = app.Status
            ' Because isSettingValue is not checked, this action only ever reads Status and never
            ' writes it.
            accessor.result = ExcelXlRoutingSlipStatusType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_routingslip_status As New action_routingslip_status(ResolverActionAttributes.default)
        _actions.Add(action_routingslip_status)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Status"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRoutingSlipType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlRoutingSlipStatusType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is Shared so it can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.status"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "status"
        End Get
    End Property
End Class
