' Lets scripts read whether the end of an Excel connector is attached to a shape. One action is
' registered, and it applies only when the previous step produced a connector format. Execute
' reads EndConnected from the wrapped object and wraps it as an Office tri-state result. The
' action has no assignment branch, so the member is read-only from a script.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndConnectedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.connectorformat.endconnected
        Dim action_connectorformat_endconnected = New action_connectorformat_endconnected(ResolverActionAttributes.None)
        ' This is the only action, so reading the flag is the resolver's whole job.
        _actions.Add(action_connectorformat_endconnected)

    End Sub

    Public Class action_connectorformat_endconnected
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The tri-state result id here must match ResultTypeIds below.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check looks only at the previous result's type id; a shape or line format is
            ' turned away.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Execute never checks isSettingValue, so it performs the read whether or not the accessor
        ''' is assigning.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sval = accessor.prev.result.Obj
            Dim val = sval.EndConnected
            ' The value is wrapped with the tri-state type, so later steps see that id and not a
            ' raw value.
            accessor.result = OfficeMsoTriStateType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndConnected"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key is available without an instance; TypeId returns it too.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endconnected"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endconnected"
        End Get
    End Property

End Class
