' Exposes a group of Excel object-model members to the scripting engine as pluggable resolvers:
' the Confidence worksheet function, ConflictResolution, ConnectData, Connection,
' ConnectionsDisabled, ConnectionSiteCount and Connections. Each resolver is exported through MEF
' as an IElementResolver and registers one action per Excel subject type in InitializeMetadata.
' Each also describes itself through Name, SubjectTypeIds, ResultTypeIds, TypeId and ImageKeys.
' When a script runs, an action's CanHandle checks the type id of the previous link in the
' accessor chain. Execute then takes that link's wrapped object, calls the Excel member by late
' binding, wraps the value in the matching type's Result and marks the accessor resolved, while
' property writes keep the previous result so the chain stays on the owning object.
Imports cyrevan.script.common
Imports cyrevan.script.excel._enum
Imports cyrevan.script.excel.adapters

''' <summary>
''' The Export attribute publishes the class under the IElementResolver contract, which is how MEF
''' composition discovers it; the same attribute appears on every resolver in this file.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConfidenceResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single worksheetfunction action in the inherited _actions list, together with
    ''' the three Double parameters that Excel's CONFIDENCE takes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' worksheetfunction.Confidence
        ' worksheetfunction.Confidence(Double, Double, Double) - Double
        '    Alpha: Double
        '    Standard_dev: Double
        '    Size: Double
        '    Return Type: Double
        Dim action_worksheetfunction_confidence As New action_worksheetfunction_confidence(ResolverActionAttributes.Normal)
        ' Execute reads param1, param2 and param3 as alpha, standard deviation and size, so these
        ' three Add calls are kept in that same order; swapping two of them would swap the
        ' arguments sent to Excel.
        Dim param_worksheetfunction_confidence_alpha As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_confidence.Add(param_worksheetfunction_confidence_alpha)
        Dim param_worksheetfunction_confidence_standard_dev As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_confidence.Add(param_worksheetfunction_confidence_standard_dev)
        Dim param_worksheetfunction_confidence_size As New ElementResolverParameter("Arg3", DoubleType.Id, False)
        action_worksheetfunction_confidence.Add(param_worksheetfunction_confidence_size)
        ' The action is added only after its parameter list is complete, so _actions never holds a
        ' half-built Confidence action.
        _actions.Add(action_worksheetfunction_confidence)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Confidence"
        End Get
    End Property

    ''' <summary>
    ''' Only the WorksheetFunction wrapper type is a valid subject here, matching the single type id
    ''' tested in the action's CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declares Double as the result type, which agrees with the DoubleType.Result wrapping done in
    ''' Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver without an instance; TypeId returns
    ''' this same string, so changing it here changes both.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.confidence"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "confidence"
        End Get
    End Property

    ''' <summary>
    ''' The base constructor receives the action name, the attributes, the subject type id and the
    ''' result type id, in that order; the last two repeat the resolver's SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Public Class action_worksheetfunction_confidence
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call only when the previous link resolved to the WorksheetFunction wrapper;
        ''' any other type id, including the id of another Excel object, returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the type test from CanHandle, so it relies on prev.result.Obj
        ''' being the Excel WorksheetFunction object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            ' Each raw parameter goes through ScriptUtils.ParseAccessorParam and is passed on as
            ' Object, leaving the conversion to Double to the late-bound call.
            Dim alpha As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim standard_dev As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim size As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Because target is typed As Object, Visual Basic binds Confidence at run time, so a
            ' wrong object fails here rather than at compile time. For example alpha 0.05,
            ' standard deviation 2.5 and size 50 give about 0.693 from Excel, that is 1.96 × 2.5 /
            ' √50.
            Dim retVal As Object = target.Confidence(alpha, standard_dev, size)
            ' The raw return value is wrapped as a Double result, and the accessor is then flagged
            ' as resolved before the same result is returned.
            accessor.result = DoubleType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class 'class

''' <summary>
''' Resolver for the workbook's ConflictResolution property, readable and writable through one
''' action.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConflictResolutionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are registered, because a read takes none and a write receives its value
    ''' through accessor.value instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ExcelWorkbookType
        'Public Property ConflictResolution As XlSaveConflictResolution
        Dim action_workbook_conflictresolution As New action_workbook_conflictresolution(ResolverActionAttributes.Normal)
        _actions.Add(action_workbook_conflictresolution)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConflictResolution"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is the XlSaveConflictResolution wrapper, used by the read
            ' branch of Execute.
            Return ExcelXlSaveConflictResolutionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.conflictresolution"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "conflictresolution"
        End Get
    End Property

    Public Class action_workbook_conflictresolution
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlSaveConflictResolutionType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous link whose type id is the workbook wrapper's.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute serves both directions of the property: a write when accessor.isSettingValue is
        ''' set, otherwise a read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is taken from accessor.value.AnyVal, passed through
                ' ScriptUtils.UndoubleQuotes and kept as a String; turning it into the property's
                ' enum value is left to the late-bound assignment below.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim target As Object = accessor.prev.result.Obj
                target.ConflictResolution = val
                ' On a write the result stays the previous link's result, the workbook itself,
                ' rather than a value of the property's type, so any further link applies to the
                ' same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If ' setting value

            Dim obj As Object = accessor.prev.result.Obj
            Dim retVal As Object = obj.ConflictResolution
            ' On a read the late-bound value is wrapped as an XlSaveConflictResolution result,
            ' matching ResultTypeIds.
            accessor.result = ExcelXlSaveConflictResolutionType.Result(retVal)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class 'class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConnectDataResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action whose three parameters follow the order of the RTD server's ConnectData
    ''' signature: topic id, strings, then the new-values flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ExcelIRtdServerType
        'Public Function ConnectData(ByVal TopicID As Integer, ByRef Strings As Object, ByVal GetNewValues As Boolean) As Object
        Dim action_irtdserver_connectdata As New action_irtdserver_connectdata(ResolverActionAttributes.Normal)
        Dim param_irtdserver_connectdata_topicid As New ElementResolverParameter("TopicID", IntegerType.Id, False)
        action_irtdserver_connectdata.Add(param_irtdserver_connectdata_topicid)
        ' The "out: " text is only part of this parameter's name string; its type is ObjectType
        ' and Execute passes it as the second positional argument.
        Dim param_irtdserver_connectdata_strings As New ElementResolverParameter("out: Strings", ObjectType.Id, False)
        action_irtdserver_connectdata.Add(param_irtdserver_connectdata_strings)
        Dim param_irtdserver_connectdata_getnewvalues As New ElementResolverParameter("GetNewValues", BooleanType.Id, False)
        action_irtdserver_connectdata.Add(param_irtdserver_connectdata_getnewvalues)
        _actions.Add(action_irtdserver_connectdata)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConnectData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRtdServerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is a generic Object because ConnectData itself returns Object.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.connectdata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connectdata"
        End Get
    End Property

    Public Class action_irtdserver_connectdata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous link typed as the IRtdServer wrapper.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIRtdServerType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            ' The three inputs are parsed one by one from param1 to param3, so their order must
            ' match the Add calls in InitializeMetadata.
            Dim topicId As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The local Strings is the value handed to ConnectData; Execute returns only
            ' ConnectData's return value and does not return Strings.
            Dim Strings As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim getNewVals As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

            ' Late-bound call on the RTD server object, resolved at run time like the other Excel
            ' members in this file.
            Dim retVal As Object = target.ConnectData(topicId, Strings, getNewVals)

            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class 'class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConnectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers four actions, one per subject type that has a Connection property; each action's
    ''' CanHandle accepts only its own subject type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ExcelODBCConnectionType
        ' "ODBCConnection.Connection"
        'Public Property Connection As Object
        Dim action_odbcconnection_connection As New action_odbcconnection_connection(ResolverActionAttributes.Normal)
        _actions.Add(action_odbcconnection_connection)

        'ExcelOLEDBConnectionType
        ' "OLEDBConnection.Connection"
        'Public Property Connection As Object
        Dim action_oledbconnection_connection As New action_oledbconnection_connection(ResolverActionAttributes.Normal)
        _actions.Add(action_oledbconnection_connection)

        'ExcelPivotCacheType
        ' "PivotCache.Connection"
        'Public Property Connection As Object
        Dim action_pivotcache_connection As New action_pivotcache_connection(ResolverActionAttributes.Normal)
        _actions.Add(action_pivotcache_connection)

        'ExcelQueryTableType
        ' "QueryTable.Connection"
        'Public Property Connection As Object
        Dim action_querytable_connection As New action_querytable_connection(ResolverActionAttributes.Normal)
        _actions.Add(action_querytable_connection)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Connection"
        End Get
    End Property

    ''' <summary>
    ''' SubjectTypeIds is a comma-joined list of the four subject type ids, one per registered
    ''' action, so an added action also needs its id appended here after another comma.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelODBCConnectionType.Id & "," & _
                ExcelOLEDBConnectionType.Id & "," & _
                ExcelPivotCacheType.Id & "," & _
                ExcelQueryTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every one of the four actions returns a generic Object result, whatever the subject type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.connection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connection"
        End Get
    End Property

    ''' <summary>
    ''' Get/set action for the ODBC connection wrapper; the OLEDB, PivotCache and QueryTable actions
    ''' below share its body and differ only in name and subject type id.
    ''' </summary>
    Public Class action_odbcconnection_connection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With isSettingValue set, the value is written instead of read, and the property's
            ' current value is not fetched.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target As Object = accessor.prev.result.Obj
                ' The unquoted String is assigned as is to the late-bound Connection property.
                target.Connection = val
                ' Keeping the previous result means a write yields the connection object itself,
                ' not the assigned text.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If ' setting value

            Dim obj As Object = accessor.prev.result.Obj
            ' A read returns whatever object Connection holds, wrapped as ObjectType.
            Dim retVal As Object = obj.Connection
            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set shape as the ODBC action, matched only when the previous link is the OLEDB
    ''' connection wrapper.
    ''' </summary>
    Public Class action_oledbconnection_connection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target As Object = accessor.prev.result.Obj
                target.Connection = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If ' setting value

            Dim obj As Object = accessor.prev.result.Obj
            Dim retVal As Object = obj.Connection
            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set shape again, matched only when the previous link is the PivotCache wrapper.
    ''' </summary>
    Public Class action_pivotcache_connection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target As Object = accessor.prev.result.Obj
                target.Connection = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If ' setting value

            Dim obj As Object = accessor.prev.result.Obj
            Dim retVal As Object = obj.Connection
            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set shape again, matched only when the previous link is the QueryTable wrapper.
    ''' </summary>
    Public Class action_querytable_connection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim target As Object = accessor.prev.result.Obj
                target.Connection = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If ' setting value

            Dim obj As Object = accessor.prev.result.Obj
            Dim retVal As Object = obj.Connection
            accessor.result = ObjectType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class 'class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConnectionsDisabledResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single action for the workbook's ConnectionsDisabled flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ExcelWorkbookType
        'property ConnectionsDisabled As Boolean
        Dim action_workbook_connectionsdisabled As New action_workbook_connectionsdisabled(ResolverActionAttributes.Normal)
        _actions.Add(action_workbook_connectionsdisabled)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConnectionsDisabled"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is Boolean, matching BooleanType.Result in Execute.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.connectionsdisabled"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connectionsdisabled"
        End Get
    End Property

    Public Class action_workbook_connectionsdisabled
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute handles reads only: accessor.isSettingValue is never checked, so every call
        ''' returns the workbook's ConnectionsDisabled value wrapped as a Boolean result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            Dim retVal As Object = target.ConnectionsDisabled

            accessor.result = BooleanType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class 'class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConnectionSiteCountResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers two read-only actions, one for a single shape and one for a shape range, both
    ''' returning the ConnectionSiteCount as an integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'ExcelShapeType
        'Public Readonly Property ConnectionSiteCount As Integer

        Dim action_shape_connectionsitecount As New action_shape_connectionsitecount(ResolverActionAttributes.Normal)
        _actions.Add(action_shape_connectionsitecount)

        'ExcelShapeRangeType
        'Public Readonly Property ConnectionSiteCount As Integer
        Dim action_shaperange_connectionsitecount As New action_shaperange_connectionsitecount(ResolverActionAttributes.Normal)
        _actions.Add(action_shaperange_connectionsitecount)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConnectionSiteCount"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-joined list holds both subject type ids, in the same order as the two
            ' actions are added.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.connectionsitecount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connectionsitecount"
        End Get
    End Property

    Public Class action_shape_connectionsitecount
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous link typed as the single-shape wrapper passes; a shape range is left
            ' to the second action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            Dim retVal As Object = target.ConnectionSiteCount

            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_connectionsitecount
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' When the previous result's TypeId is ExcelShapeRangeType.Id, the shape action's
            ' CanHandle returns False and this one returns True; an id equal to ExcelShapeType.Id
            ' gives the opposite pair.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The read is identical to the shape action's, since both Excel types expose
        ''' ConnectionSiteCount under the same name.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            Dim retVal As Object = target.ConnectionSiteCount

            accessor.result = IntegerType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class 'class

''' <summary>
''' The only resolver in this file that inherits AbstractExcelCollectionResolver rather than
''' AbstractExcelResolver; it turns a workbook into its Connections collection.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ConnectionsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        'ExcelWorkbookType
        '    Public ReadOnly Property Connections As Excel.Connections
        Dim action_workbook_connections As New action_workbook_connections(ResolverActionAttributes.Normal)
        _actions.Add(action_workbook_connections)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Connections"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the Connections collection wrapper, not a single connection.
            Return ExcelConnectionsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.connections"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "connections"
        End Get
    End Property

    Public Class action_workbook_connections
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelConnectionsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute reads the workbook's Connections object by late binding and wraps it as
        ''' ExcelConnectionsType, so later links can match on that type id in their own CanHandle
        ''' checks.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target As Object = accessor.prev.result.Obj
            Dim retVal As Object = target.Connections

            accessor.result = ExcelConnectionsType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
