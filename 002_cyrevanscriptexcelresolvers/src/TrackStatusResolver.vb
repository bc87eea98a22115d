' Lets scripts read and assign the Boolean TrackStatus member of an Excel routing slip. MEF
' exports the class as an IElementResolver, and InitializeMetadata registers one action. That
' action accepts an element only when the previous result is a routing slip. A set writes the
' script's Boolean into TrackStatus and keeps the routing slip as the result. A get wraps the
' current flag with BooleanType.Result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TrackStatusResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_routingslip_trackstatus = New action_routingslip_trackstatus(0)
        _actions.Add(action_routingslip_trackstatus)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TrackStatus"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRoutingSlipType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.trackstatus"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "trackstatus"
        End Get
    End Property

    Public Class action_routingslip_trackstatus : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two ids repeat the outer resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For example, a previous result typed ExcelRoutingSlipType.Id returns True, and any
            ' other type returns False.
            If (accessor.prev.result.TypeId = ExcelRoutingSlipType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' BooleanVal is passed through ScriptUtils.UndoubleQuotes before assignment, as in
                ' the other Boolean resolvers here.
                Dim valueAny = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objpart = accessor.prev.result.Obj
                objpart.TrackStatus = valueAny
                ' A set yields the routing-slip wrapper, not the Boolean that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.TrackStatus
                ' A get wraps the flag with BooleanType.Result, which matches ResultTypeIds.
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
