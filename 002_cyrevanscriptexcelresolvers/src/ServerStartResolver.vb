' Lets a script call ServerStart on an Excel IRtdServer object, passing one callback argument and
' getting an integer back. InitializeMetadata registers a single action with one CallbackObject
' parameter. CanHandle accepts only IRtdServer subjects. Execute parses the argument, calls the
' method by late binding and wraps the return value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class ServerStartResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_irtdserver_serverstart As action_irtdserver_serverstart = New action_irtdserver_serverstart(Nothing)
        ' The parameter is typed by the IRTD update event type id; Execute reads it from
        ' accessor.param1, the only argument.
        Dim parameter_CallbackObject As ElementResolverParameter = New ElementResolverParameter("CallbackObject", ExcelIRTDUpdateEventType.Id, False)
        action_irtdserver_serverstart.Add(parameter_CallbackObject)
        _actions.Add(action_irtdserver_serverstart)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerStart"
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

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.serverstart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ServerStartResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "serverstart"
        End Get
    End Property

    Class action_irtdserver_serverstart
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is IRtdServer and the result is Integer, the same ids that
            ' SubjectTypeIds and ResultTypeIds report.
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIRtdServerType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so every call through this action invokes
        ''' ServerStart.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)
            Dim CallbackObject As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The call is late-bound, so the object is checked for a ServerStart member only at
            ' run time; whatever it returns is wrapped by IntegerType.Result.
            Dim res As Object = (obj.ServerStart(CallbackObject))

            accessor.result = IntegerType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
