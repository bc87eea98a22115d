' Exposes five members of an Excel ConnectorFormat object to the script engine as element
' resolvers, one resolver class per member. Each class is exported for composition as an
' IElementResolver, and its InitializeMetadata registers a single nested action that does the
' work. The action runs after an earlier step has produced a ConnectorFormat. CanHandle checks
' that step's type id, and Execute takes the object from that step, reads the property or calls
' the method, wraps the value with the matching type's Result helper and marks the step resolved.
' The metadata properties describe the same subject and result type ids the action is built with,
' so the two must be kept in step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports UIA.Extensions

''' <summary>
''' Export lets a composition container that imports IElementResolver find this class. Without the
''' attribute the container does not pick the resolver up, even though it still compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginConnectedResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    ''' <summary>
    ''' Builds the one action this resolver holds, passing 0 as its attributes. BeginConnected is a
    ''' property read with no arguments, so no parameters are added before the action joins
    ''' _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_connectorformat_beginconnected(0)
        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BeginConnected"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type id here must be the same id that the action's constructor receives
            ' and that its CanHandle tests. Otherwise the metadata would advertise a subject the
            ' action then rejects.
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Execute wraps the value with OfficeMsoTriStateType.Result, so this id and that
            ' wrapper must change together.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this same shared string, so the class-level id and the instance-level
            ' id cannot drift apart.
            Return "excel.beginconnected"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beginconnected"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.ConnectorFormat.BeginConnected property access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_connectorformat_beginconnected
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the group name "connectorformat" plus the subject and result type ids. The
            ' result id must agree with the enclosing resolver's ResultTypeIds.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous step produced a ConnectorFormat. Example: if that
            ' step yielded a shape, prev.result.TypeId is ExcelShapeType.Id and this returns
            ' False.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Reads the object from the previous step's result, the same field CanHandle
            ' inspected. A previous step must therefore exist.
            Dim subject = accessor.prev.result.Obj

            Dim v = subject.BeginConnected
            ' The result is stored before resolved is set. If the property read throws, this
            ' method assigns neither field.
            accessor.result = OfficeMsoTriStateType.Result(v)

            accessor.resolved = True

            ' The wrapped result is both stored on the accessor and returned, so a caller can read
            ' it either way.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Returns a Shape object that represents the shape to which the connector endpoint is connected. Read-only.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginConnectedShapeResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' Registers one action with no parameters, as BeginConnectedResolver does for its
        ' property.
        Dim action = New action_connectorformat_beginconnectedshape(0)
        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BeginConnectedShape"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Because the result is a Shape type id, a following step sees ExcelShapeType.Id in
            ' prev.result.TypeId. The ConnectorFormat check used by every CanHandle in this file
            ' would then return False, so only resolvers whose subject is a shape can continue the
            ' chain.
            Return ExcelShapeType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.beginconnectedshape"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beginconnectedshape"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.ConnectorFormat.BeginConnectedShape property access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_connectorformat_beginconnectedshape
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, ExcelShapeType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same subject test as the other actions here, so BeginConnectedShape is offered only
            ' directly after a ConnectorFormat step.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim v = subject.BeginConnectedShape
            ' ExcelShapeType.Result tags the returned shape with the shape type id. That tag is
            ' what the next step's CanHandle compares against.
            accessor.result = ExcelShapeType.Result(v)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Returns or sets the placement of the connector relative to a connection site on the object to which it is connected at its beginning. Read/write Long.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginConnectionSiteResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' A single parameterless action, since BeginConnectionSite is read, not called with
        ' arguments.
        Dim action = New action_connectorformat_beginconnectionsite(0)
        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BeginConnectionSite"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declared as IntegerType, matching the IntegerType.Result wrapper used in Execute.
            Return IntegerType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.beginconnectionsite"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beginconnectionsite"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.ConnectorFormat.BeginConnectionSite property access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_connectorformat_beginconnectionsite
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id given here, IntegerType.Id, must match ResultTypeIds above.
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, IntegerType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            Dim v = subject.BeginConnectionSite
            ' This code passes the site number from Excel to IntegerType.Result unchanged.
            accessor.result = IntegerType.Result(v)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Connects the beginning of the connector to the specified connection site. The specified shape must contain the specified connection site. 
''' After using this method to connect a connector, use the Reroute method to update the connector's path.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginConnectResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    ''' <summary>
    ''' Adds the parameters in call order, ConnectedShape first and then ConnectionSite. Execute
    ''' reads accessor.param1 and then param2 in that same order, so reordering these Adds without
    ''' changing Execute would pair each name with the wrong value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_connectorformat_beginconnect(0)

        Dim param0 = New ElementResolverParameter("ConnectedShape", ExcelShapeType.Id, false)
        action.Add(param0)

        Dim param1 = New ElementResolverParameter("ConnectionSite", IntegerType.Id, false)
        action.Add(param1)


        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BeginConnect"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Uses EmptyType because the method returns nothing. Execute still sets a result so
            ' that the step counts as resolved.
            Return EmptyType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Shares the "excel." prefix with the other ids in this file. The rest is the member
            ' name in lower case.
            Return "excel.beginconnect"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beginconnect"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.ConnectorFormat.BeginConnect method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_connectorformat_beginconnect
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, EmptyType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects every subject except a ConnectorFormat, even though one argument is a shape.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Parses each raw argument with ScriptUtils.ParseAccessorParam, first into param0 and
            ' second into param1. This method does not re-check the parsed values against the
            ' parameter types declared in InitializeMetadata.
            Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' Changes the connector in Excel. The result and resolved flag are assigned only after
            ' this call returns.
            subject.BeginConnect(param0, param1)

            accessor.result = EmptyType.Result()

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
''' <summary>
''' Removes the specified connected shape from the connector's beginning. 
''' After using this method to disconnect a connector, use the Reroute method to update the connector's path.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginDisconnectResolver
    Inherits AbstractExcelResolver
#Region "Implementation"

    Protected Overrides Sub InitializeMetadata()
        ' Registers no parameters, which matches the argument-free BeginDisconnect call in
        ' Execute.
        Dim action = New action_connectorformat_begindisconnect(0)
        Me._actions.Add(action)
    End Sub
#End Region

#Region "Metadata"
    ''' <inheritdoc/>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BeginDisconnect"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConnectorFormatType.Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' BeginDisconnect returns nothing, so the declared result is the empty type.
            Return EmptyType.Id
        End Get
    End Property

    '''<summary>
    ''' 获取解析器ID
    '''</summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.begindisconnect"
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <inheritdoc/>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "begindisconnect"
        End Get
    End Property
#End Region

#Region "Action"
    '''<summary>
    ''' action Excel.ConnectorFormat.BeginDisconnect method access (Microsoft Excel 14.0 Object Library)
    '''</summary>
    Public Class action_connectorformat_begindisconnect
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, EmptyType.Id)
        End Sub
        ''' <inheritdoc/>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Like the other actions in this file, it accepts only a ConnectorFormat produced by
            ' the previous step.
            If accessor.prev.result.TypeId = ExcelConnectorFormatType.Id Then Return True
            Return False
        End Function
        ''' <inheritdoc/>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj

            ' Disconnects the connector's start in Excel. If the call throws, the empty result and
            ' the resolved flag below are not set.
            subject.BeginDisconnect()

            ' EmptyType.Result() takes no value. It marks a completed call that has nothing to
            ' return.
            accessor.result = EmptyType.Result()

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
