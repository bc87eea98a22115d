' Exposes the RobustConnect property of four kinds of data-source objects as one script element
' that can be read or assigned. InitializeMetadata registers one nested action per subject type.
' During evaluation, each action's CanHandle compares the type ID of the previous step's result
' with its own subject type. The matching action's Execute then reads the property, wrapped as an
' ExcelXlRobustConnectType result, or writes a script value into it. All four nested action
' classes share the same body and differ only in the key and the subject type ID they check.
Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it by that interface without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RobustConnectResolver
    Inherits AbstractExcelResolver

   ''' <summary>
   ''' Fills the inherited _actions list with one action per supported subject type. Each is built
   ''' with Nothing for its attributes. The resolver can only dispatch to subject types whose action
   ''' is added here, so a new subject type needs an action added here and its ID added to
   ''' SubjectTypeIds.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      ' OdbcConnection.RobustConnect (Type: XlRobustConnect)
      Dim action_odbcconnection_robustconnect As New action_odbcconnection_robustconnect(Nothing)
      _actions.Add(action_odbcconnection_robustconnect)

      ' OleDbConnection.RobustConnect (Type: XlRobustConnect)
      Dim action_oledbconnection_robustconnect As New action_oledbconnection_robustconnect(Nothing)
      _actions.Add(action_oledbconnection_robustconnect)

      ' PivotCache.RobustConnect (Type: XlRobustConnect)
      Dim action_pivotcache_robustconnect As New action_pivotcache_robustconnect(Nothing)
      _actions.Add(action_pivotcache_robustconnect)

      ' QueryTable.RobustConnect (Type: XlRobustConnect)
      Dim action_querytable_robustconnect As New action_querytable_robustconnect(Nothing)
      _actions.Add(action_querytable_robustconnect)
   End Sub

   Public Overrides ReadOnly Property Name As String
      Get
         Return "RobustConnect"
      End Get
   End Property

   ''' <summary>
   ''' Joins the four subject type IDs with commas in the same order the actions are registered. For
   ''' example, the result reads "&lt;ODBC id&gt;,&lt;OLE DB id&gt;,&lt;PivotCache
   ''' id&gt;,&lt;QueryTable id&gt;" with no spaces and no trailing comma.
   ''' </summary>
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return _
            ExcelODBCConnectionType.ID & "," &
            ExcelOLEDBConnectionType.ID & "," &
            ExcelPivotCacheType.ID & "," &
            ExcelQueryTableType.ID
      End Get
   End Property

   ''' <summary>
   ''' Every action produces the same result type, so a single ID is returned rather than a list.
   ''' </summary>
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return ExcelXlRobustConnectType.ID
      End Get
   End Property

   ''' <summary>
   ''' Shared, so the resolver's key can be read without an instance. TypeId returns this same
   ''' string, so the two always agree.
   ''' </summary>
   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.robustconnect"
      End Get
   End Property

   ''' <summary>
   ''' The instance-level key, forwarded to the shared Id so the two cannot drift apart.
   ''' </summary>
   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "robustconnect"
      End Get
   End Property

   ''' <summary>
   ''' Handles RobustConnect when the preceding element evaluated to an ODBC connection. The other
   ''' three nested classes repeat this logic for their own subject types.
   ''' </summary>
   Public Class action_odbcconnection_robustconnect
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         ' Passes the lowercase subject key, the attributes, the subject type ID and the result
         ' type ID to the base action. The subject type ID here must match the one tested in
         ' CanHandle.
         MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.ID, ExcelXlRobustConnectType.ID)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Boolean
         ' Only the type ID of the previous result is consulted; scope, context and the resolver
         ' argument play no part in the decision. Any other subject type falls through to False.
         If accessor.prev.result.TypeId = ExcelODBCConnectionType.ID Then
            Return True
         Else
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver,
                                        scope As Scope, context As ElementContext,
                                        accessor As ElementAccessor) As Object
         ' Assignment path: the script value is converted to a string with CStr and passed through
         ' ScriptUtils.UndoubleQuotes before it is stored on the subject.
         If accessor.isSettingValue Then
            Dim value As String = CStr(accessor.value.anyVal)
            value = ScriptUtils.UndoubleQuotes(value)
            Dim subject = accessor.prev.result.Obj
            subject.RobustConnect = value
            ' After an assignment the chain keeps the subject itself as its result, not the
            ' assigned value, so the expression still refers to the connection object.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim subject = accessor.prev.result.Obj
            Dim [property] = subject.RobustConnect
            ' Read path: the raw property value is wrapped by ExcelXlRobustConnectType.Result so
            ' later steps see it under the declared result type ID.
            accessor.result = ExcelXlRobustConnectType.Result([property])
            accessor.resolved = True
         End If
         Return accessor.result
      End Function

   End Class

   ''' <summary>
   ''' Same read and assign logic as the ODBC action, selected when the previous result is an OLE DB
   ''' connection.
   ''' </summary>
   Public Class action_oledbconnection_robustconnect
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.ID, ExcelXlRobustConnectType.ID)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.ID Then
            Return True
         Else
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver,
                                        scope As Scope, context As ElementContext,
                                        accessor As ElementAccessor) As Object
         If accessor.isSettingValue Then
            Dim value As String = CStr(accessor.value.anyVal)
            value = ScriptUtils.UndoubleQuotes(value)
            Dim subject = accessor.prev.result.Obj
            subject.RobustConnect = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim subject = accessor.prev.result.Obj
            Dim [property] = subject.RobustConnect
            accessor.result = ExcelXlRobustConnectType.Result([property])
            accessor.resolved = True
         End If
         Return accessor.result
      End Function

   End Class

   ''' <summary>
   ''' Same read and assign logic, selected when the previous result is a pivot cache.
   ''' </summary>
   Public Class action_pivotcache_robustconnect
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("pivotcache", attributes, ExcelPivotCacheType.ID, ExcelXlRobustConnectType.ID)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelPivotCacheType.ID Then
            Return True
         Else
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver,
                                        scope As Scope, context As ElementContext,
                                        accessor As ElementAccessor) As Object
         If accessor.isSettingValue Then
            Dim value As String = CStr(accessor.value.anyVal)
            value = ScriptUtils.UndoubleQuotes(value)
            Dim subject = accessor.prev.result.Obj
            subject.RobustConnect = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim subject = accessor.prev.result.Obj
            Dim [property] = subject.RobustConnect
            accessor.result = ExcelXlRobustConnectType.Result([property])
            accessor.resolved = True
         End If
         Return accessor.result
      End Function

   End Class

   ''' <summary>
   ''' Same read and assign logic, selected when the previous result is a query table.
   ''' </summary>
   Public Class action_querytable_robustconnect
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("querytable", attributes, ExcelQueryTableType.ID, ExcelXlRobustConnectType.ID)
      End Sub

      Public Overrides Function CanHandle(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelQueryTableType.ID Then
            Return True
         Else
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver,
                                        scope As Scope, context As ElementContext,
                                        accessor As ElementAccessor) As Object
         If accessor.isSettingValue Then
            Dim value As String = CStr(accessor.value.anyVal)
            value = ScriptUtils.UndoubleQuotes(value)
            Dim subject = accessor.prev.result.Obj
            subject.RobustConnect = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim subject = accessor.prev.result.Obj
            Dim [property] = subject.RobustConnect
            accessor.result = ExcelXlRobustConnectType.Result([property])
            accessor.resolved = True
         End If
         Return accessor.result
      End Function

   End Class

End Class
