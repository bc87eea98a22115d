' Reads the Heartbeat value of an RTD server object as an integer for the script engine, exported
' via MEF as an IElementResolver. Its single action accepts chains whose previous result has the
' RTD-server type id. It calls the property through late binding and wraps the value with
' IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeartbeatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Only action registered; attributes are Nothing.
        Dim a1 As New action_irtdserver_heartbeat(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Heartbeat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRtdServerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared id, returned again by TypeId, so no instance is needed to name this resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.heartbeat"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "heartbeat"
        End Get
    End Property
#Region "actions"

    Public Class action_irtdserver_heartbeat
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Applies only when the preceding result carries the RTD-server type id.
            If Not accessor.Prev.Result.TypeId = ExcelIRtdServerType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Each call reads, whatever isSettingValue holds. Because the subject is typed Object,
            ' Heartbeat is looked up at run time.
            Dim irtdserver As Object = accessor.Prev.Result.Obj
            Dim value = irtdserver.Heartbeat
            accessor.result = cyrevan.script.common.IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region

End Class
