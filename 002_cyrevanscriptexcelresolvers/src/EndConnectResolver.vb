' Gives scripts a call that attaches the end of an Excel connector to a shape. InitializeMetadata
' registers one action with two parameters, ConnectedShape and ConnectionSite, in that order.
' Execute reads them back as param1 and param2, parses each with ScriptUtils.ParseAccessorParam,
' and passes both to EndConnect on the connector format held by the previous step. The call
' produces an empty result, so it yields no value to chain on.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndConnectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.connectorformat.endconnect
        Dim action_connectorformat_endconnect = New action_connectorformat_endconnect(ResolverActionAttributes.None)
        ' Order matters here: the first parameter added is read as param1 in Execute and is passed
        ' first to EndConnect.
        action_connectorformat_endconnect.Add(New ElementResolverParameter("ConnectedShape", ExcelShapeType.Id, False))
        ' This is added second, so it arrives as param2. Swapping these two lines would swap the
        ' meaning of the script's arguments.
        action_connectorformat_endconnect.Add(New ElementResolverParameter("ConnectionSite", IntegerType.Id, False))
        _actions.Add(action_connectorformat_endconnect)

    End Sub

    Public Class action_connectorformat_endconnect
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The EmptyType result id marks the member as a call that gives no value.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a connector format is accepted as the previous result; any other type id is
            ' refused.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch here, so every access runs the call.
            Dim sval = accessor.prev.result.Obj
            Dim ConnectedShape = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ConnectionSite = ScriptUtils.ParseAccessorParam(accessor.param2)
            sval.EndConnect(ConnectedShape, ConnectionSite)
            ' After the call the current value becomes empty instead of the connector format, so
            ' no member can be chained after it.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndConnect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key, readable without an instance, and returned by TypeId as well.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endconnect"
        End Get
    End Property

End Class
