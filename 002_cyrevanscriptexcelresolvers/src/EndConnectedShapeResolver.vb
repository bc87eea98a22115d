' Lets scripts get the shape that the end of an Excel connector is attached to. InitializeMetadata
' adds one action, and CanHandle admits it only after a connector format result. Execute reads
' EndConnectedShape from the wrapped object and returns it as an Excel shape result. Because the
' result carries the shape type id, shape members can be chained after this one in a script.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndConnectedShapeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.connectorformat.endconnectedshape
        Dim action_connectorformat_endconnectedshape = New action_connectorformat_endconnectedshape(ResolverActionAttributes.None)
        ' This single action is the only way the resolver handles a request.
        _actions.Add(action_connectorformat_endconnectedshape)

    End Sub

    Public Class action_connectorformat_endconnectedshape
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id is the shape type, which lets later steps pick resolvers whose subject
            ' is a shape.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, ExcelShapeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Anything but a connector format as the previous result is refused before Execute
            ' runs.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' There is no assignment branch, so the member is read-only and each access performs a
        ''' read.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sval = accessor.prev.result.Obj
            Dim val = sval.EndConnectedShape
            ' The shape is wrapped instead of returned bare, so the next step can match on
            ' ExcelShapeType.Id.
            accessor.result = ExcelShapeType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndConnectedShape"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key, usable without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endconnectedshape"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endconnectedshape"
        End Get
    End Property

End Class
