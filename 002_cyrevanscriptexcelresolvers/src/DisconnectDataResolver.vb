' Exports a script resolver named DisconnectData for values of the Excel RTD server type,
' producing an empty result. InitializeMetadata declares one action with a single integer-typed
' TopicID argument. CanHandle admits the action only after a step that produced an RTD server
' value. Execute parses accessor.param1 as the topic and passes it to DisconnectData on that
' server's underlying object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'
' DisconnectData
'
<Export(GetType(IElementResolver))> _
Public Class DisconnectDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_irtdserver_disconnectdata As New action_irtdserver_disconnectdata(0)
        ' TopicID is the only declared parameter, so Execute reads just accessor.param1 for it.
        Dim element_res_param As New ElementResolverParameter("TopicID", IntegerType.Id, False)
        action_irtdserver_disconnectdata.Add(element_res_param)
        _actions.Add(action_irtdserver_disconnectdata)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisconnectData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRtdServerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.disconnectdata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disconnectdata"
        End Get
    End Property

    Public Class action_irtdserver_disconnectdata
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This guards Execute, which calls DisconnectData on the previous result's object
            ' without checking its type.
            If accessor.prev.result.TypeId = ExcelIRtdServerType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            ' The parsed value is passed on as Object, and no conversion to the declared
            ' IntegerType happens in this method.
            Dim TopicID As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            objNative.DisconnectData(TopicID)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
