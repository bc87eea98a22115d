' Exposes one script resolver, found by MEF composition as an IElementResolver, that runs
' SaveAsODC on four kinds of subject: an Excel ODBC connection, an OLEDB connection, a pivot cache
' or a query table. Each nested action claims a step only when the previous element's result
' carries its own type id. Its Execute parses one to three accessor parameters and passes them in
' order to SaveAsODC on the wrapped object. It then hands the previous result on as its own.
' InitializeMetadata builds the four actions, gives each the same three parameters in the order
' Execute reads them, and stores them in _actions.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute is what lets the composition container find this class and offer it as an
''' IElementResolver; without it the resolver is never loaded.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SaveAsODCResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles SaveAsODC when the subject is an ODBC connection.
    ''' </summary>
    Public Class action_odbcconnection_saveasodc
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor gets the action name, the attributes passed in by
            ' InitializeMetadata, the subject type id this action accepts and EmptyType.Id as its
            ' result type, which matches ResultTypeIds.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked, not how many parameters were
            ' given. accessor.prev and its result must be set, or this line throws a
            ' NullReferenceException.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branches are tried in order. If none of the three checks holds, SaveAsODC is not
            ' called, accessor.resolved is left as it was and whatever accessor.result already
            ' held is returned.
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before
                ' use. The values are passed by position, so param1 is ODCFileName, param2 is
                ' Description and param3 is Keywords, as registered in InitializeMetadata.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.SaveAsODC(param1)
                ' The previous result is handed on unchanged rather than any value SaveAsODC
                ' returns, so a following step still acts on the same connection object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.SaveAsODC(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.SaveAsODC(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns the passed-through subject when a branch ran, otherwise the accessor's
            ' existing result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same logic as the ODBC action, keyed on the OLEDB connection type id.
    ''' </summary>
    Public Class action_oledbconnection_saveasodc
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an OLEDB connection result matches here. The four actions use distinct type
            ' ids, so at most one of them claims a given previous result.
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.SaveAsODC(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.SaveAsODC(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.SaveAsODC(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same logic, keyed on the pivot cache type id.
    ''' </summary>
    Public Class action_pivotcache_saveasodc
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pivot cache type id set here must match the one tested in CanHandle and listed
            ' in SubjectTypeIds.
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.SaveAsODC(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.SaveAsODC(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.SaveAsODC(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same logic, keyed on the query table type id.
    ''' </summary>
    Public Class action_querytable_saveasodc
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The query table type id set here must match the one tested in CanHandle and listed
            ' in SubjectTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.SaveAsODC(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                obj.SaveAsODC(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.SaveAsODC(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Builds the four actions the same way: create the action with ResolverActionAttributes.None,
    ''' add ODCFileName as a string, add Description and Keywords as ObjectType, then append the
    ''' action to _actions. Adding them in this order matters because Execute reads param1 to param3
    ''' by position.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim odbcconnection_saveasodc_action = New action_odbcconnection_saveasodc(ResolverActionAttributes.None)

        ' ODCFileName is the only parameter typed as a string. The other two use ObjectType.
        Dim ODCFileName_param = New ElementResolverParameter("ODCFileName", StringType.Id, False)
        odbcconnection_saveasodc_action.Add(ODCFileName_param)

        Dim Description_param = New ElementResolverParameter("Description", ObjectType.Id, False)
        odbcconnection_saveasodc_action.Add(Description_param)

        Dim Keywords_param = New ElementResolverParameter("Keywords", ObjectType.Id, False)
        odbcconnection_saveasodc_action.Add(Keywords_param)

        ' The ODBC action is registered first. Registration order does not decide the match,
        ' because each CanHandle tests a different type id.
        _actions.Add(odbcconnection_saveasodc_action)

        Dim oledbconnection_saveasodc_action = New action_oledbconnection_saveasodc(ResolverActionAttributes.None)

        ' The _1, _2 and _3 suffixes only keep the local variable names distinct within this one
        ' method. Each action gets its own new parameter objects.
        Dim ODCFileName_param_1 = New ElementResolverParameter("ODCFileName", StringType.Id, False)
        oledbconnection_saveasodc_action.Add(ODCFileName_param_1)

        Dim Description_param_1 = New ElementResolverParameter("Description", ObjectType.Id, False)
        oledbconnection_saveasodc_action.Add(Description_param_1)

        Dim Keywords_param_1 = New ElementResolverParameter("Keywords", ObjectType.Id, False)
        oledbconnection_saveasodc_action.Add(Keywords_param_1)

        _actions.Add(oledbconnection_saveasodc_action)

        Dim pivotcache_saveasodc_action = New action_pivotcache_saveasodc(ResolverActionAttributes.None)

        Dim ODCFileName_param_2 = New ElementResolverParameter("ODCFileName", StringType.Id, False)
        pivotcache_saveasodc_action.Add(ODCFileName_param_2)

        Dim Description_param_2 = New ElementResolverParameter("Description", ObjectType.Id, False)
        pivotcache_saveasodc_action.Add(Description_param_2)

        Dim Keywords_param_2 = New ElementResolverParameter("Keywords", ObjectType.Id, False)
        pivotcache_saveasodc_action.Add(Keywords_param_2)

        _actions.Add(pivotcache_saveasodc_action)

        Dim querytable_saveasodc_action = New action_querytable_saveasodc(ResolverActionAttributes.None)

        Dim ODCFileName_param_3 = New ElementResolverParameter("ODCFileName", StringType.Id, False)
        querytable_saveasodc_action.Add(ODCFileName_param_3)

        Dim Description_param_3 = New ElementResolverParameter("Description", ObjectType.Id, False)
        querytable_saveasodc_action.Add(Description_param_3)

        Dim Keywords_param_3 = New ElementResolverParameter("Keywords", ObjectType.Id, False)
        querytable_saveasodc_action.Add(Keywords_param_3)

        ' After this line _actions holds these four SaveAsODC actions, one per subject type.
        _actions.Add(querytable_saveasodc_action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The resolver name under which scripts reach this member.
            Return "SaveAsODC"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the four subject type ids. Supporting a new subject means
            ' updating this list, adding a matching nested action and registering it in
            ' InitializeMetadata.
            Return ExcelODBCConnectionType.Id & "," & ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Advertises EmptyType as the result, the same id each action gives its base
            ' constructor, even though Execute returns the previous subject.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared so callers can refer to the resolver id without an instance. TypeId returns
            ' this same value.
            Return "excel.saveasodc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' The instance-level type id simply forwards to the shared Id, so both always agree.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Key used to look up this resolver's image.
            Return "saveasodc"
        End Get
    End Property

End Class
