' Gets or sets the HeartbeatInterval of an RTD update-event object as an integer for the script
' engine, exported via MEF as an IElementResolver. One nested action handles it when the preceding
' chain result has the update-event type id. An assignment writes the script's integer and returns
' the same subject. A read wraps the property value through IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeartbeatIntervalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Adds the single action, with Nothing as its attributes, to the inherited _actions list.
        Dim a1 As New action_irtdupdateevent_heartbeatinterval(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HeartbeatInterval"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRTDUpdateEventType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.heartbeatinterval"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "heartbeatinterval"
        End Get
    End Property
#Region "actions"

    Public Class action_irtdupdateevent_heartbeatinterval
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("irtdupdateevent", attributes, ExcelIRTDUpdateEventType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Compares only the previous result's type id with the update-event type.
            If Not accessor.Prev.Result.TypeId = ExcelIRTDUpdateEventType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer goes through UndoubleQuotes before the late-bound assignment, the
                ' same preparation the boolean setter uses.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim irtdupdateevent As Object = accessor.Prev.Result.Obj
                irtdupdateevent.HeartbeatInterval = value
                ' The update-event object, not the interval, becomes the result, so chaining
                ' continues on it.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim irtdupdateevent As Object = accessor.Prev.Result.Obj
                ' Late-bound read: the member is looked up on the Object at run time.
                Dim value = irtdupdateevent.HeartbeatInterval
                accessor.result = cyrevan.script.common.IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
