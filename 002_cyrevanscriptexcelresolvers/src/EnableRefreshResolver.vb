' Exposes the EnableRefresh property of Excel ODBC connections, OLE DB connections, pivot caches
' and query tables to the script engine as a Boolean element. The outer resolver only describes
' the element: its name, its id, the subject types it accepts and the type it yields. It also
' registers one nested action per subject type. Each action checks the type id of the preceding
' step's result to decide whether it applies, then reads or writes the property on that step's
' underlying object. Both reads and writes use late binding on Object, so the property is looked
' up on the live object at run time.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnableRefreshResolver
    Inherits AbstractExcelResolver
	
	''' <summary>
	''' Fills the inherited _actions list with four actions, one per subject type; each action's
	''' CanHandle tests a different subject type id.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_odbcconnection_enablerefresh As New action_odbcconnection_enablerefresh(0)
        _actions.Add(action_odbcconnection_enablerefresh)
        Dim action_oledbconnection_enablerefresh As New action_oledbconnection_enablerefresh(0)
        _actions.Add(action_oledbconnection_enablerefresh)
        Dim action_pivotcache_enablerefresh As New action_pivotcache_enablerefresh(0)
        _actions.Add(action_pivotcache_enablerefresh)
        Dim action_querytable_enablerefresh As New action_querytable_enablerefresh(0)
        _actions.Add(action_querytable_enablerefresh)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "EnableRefresh"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' A comma-separated list of the four subject type ids, in the same order as the
			' actions added in InitializeMetadata; keep this list and the registered actions in
			' step.
			Return ExcelODBCConnectionType.Id + "," +  ExcelOLEDBConnectionType.Id + "," +  ExcelPivotCacheType.Id + "," +  ExcelQueryTableType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	''' <summary>
	''' Shared, so the id can be read without an instance; TypeId returns the same value for
	''' instance access.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enablerefresh"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enablerefresh"
		End Get
	End Property
    
    ''' <summary>
    ''' Handles EnableRefresh when the preceding step yielded an ODBC connection; the three sibling
    ''' classes below differ only in the subject type id and the label passed to the base
    ''' constructor.
    ''' </summary>
    Public Class action_odbcconnection_enablerefresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes a label, the attributes, the subject type id this action accepts and the type
            ' id of the value it reads.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev.result, so the action needs an earlier step to have produced a
            ' result; Nothing there raises a NullReferenceException.
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelODBCConnectionType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The script value is taken as BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes before assignment; any conversion to the property's
                ' type happens at run time through late binding.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                ' Late-bound assignment on Object: if the underlying object has no EnableRefresh
                ' member, the call fails at run time, not at compile time.
                o.EnableRefresh = valueStr
                ' After a set, the result is the subject itself, not the assigned value, so a
                ' chained expression keeps working on the same connection; setting EnableRefresh
                ' to True leaves accessor.result holding the ODBC connection result.
                accessor.result = accessor.prev.result
                ' Both branches mark the step as resolved so the caller treats it as handled.
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableRefresh
                ' On a read, the raw property value is wrapped as a Boolean result, so later steps
                ' see BooleanType.Id, matching ResultTypeIds.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            ' Returns the same object stored in accessor.result, so callers may use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set logic as the ODBC action, chosen when the preceding result is an OLE DB
    ''' connection.
    ''' </summary>
    Public Class action_oledbconnection_enablerefresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableRefresh = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableRefresh
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set logic, chosen when the preceding result is a pivot cache; a set returns the
    ''' pivot cache result.
    ''' </summary>
    Public Class action_pivotcache_enablerefresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelPivotCacheType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableRefresh = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableRefresh
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same get/set logic, chosen when the preceding result is a query table; the property is read
    ''' from or written to the query table object itself.
    ''' </summary>
    Public Class action_querytable_enablerefresh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelQueryTableType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableRefresh = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableRefresh
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
