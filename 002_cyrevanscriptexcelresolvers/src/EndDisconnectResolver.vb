' Gives scripts a call that detaches the end of an Excel connector. InitializeMetadata registers
' one action with no parameters. CanHandle accepts it only after a connector format result, and
' Execute calls EndDisconnect on the object that result wraps. The current value then becomes
' empty, so no member can be chained after the call.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndDisconnectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.connectorformat.enddisconnect
        Dim action_connectorformat_enddisconnect = New action_connectorformat_enddisconnect(ResolverActionAttributes.None)
        ' No parameters are added, so the call takes no script arguments, unlike the two-argument
        ' EndConnect.
        _actions.Add(action_connectorformat_enddisconnect)

    End Sub

    Public Class action_connectorformat_enddisconnect
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' EmptyType as the result id marks this as a call that gives no value.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match is made only on the previous result's type id.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' There is no assignment branch; each access runs the disconnect.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sval = accessor.prev.result.Obj
            sval.EndDisconnect()
            ' The empty result replaces the connector format, so a following member has nothing to
            ' apply to.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndDisconnect"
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
    ''' Shared key, available without an instance; TypeId returns it too.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enddisconnect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enddisconnect"
        End Get
    End Property

End Class
