' Exposes the CommandType property of ODBC connections, OLEDB connections, pivot caches and query
' tables to the script engine as a resolver discovered through MEF. It follows the same pattern as
' the CommandText resolver: one nested action per subject type, registered in InitializeMetadata,
' selected by comparing the previous step's result type id. The difference is the result type.
' Reads wrap the value as an ExcelXlCmdTypeType result, so later steps can treat it as that
' enumeration type, not as a plain object. Writes assign the unquoted script value and return the
' previous result unchanged. SubjectTypeIds and ResultTypeIds must stay consistent with the ids
' passed to the action constructors.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver; removing it stops composition from finding this resolver
''' through that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CommandTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Shared id also returned through TypeId, distinct from the CommandText resolver's id.
    ''' </summary>
    Shared ReadOnly Property Id As String
        Get
            Return "excel.commandtype"
        End Get
    End Property

    ''' <summary>
    ''' Action for an ODBC connection subject.
    ''' </summary>
    Public Class action_odbcconnection_commandtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id is ExcelXlCmdTypeType, matching what the read branch wraps the
            ' value in and what ResultTypeIds reports.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ExcelXlCmdTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous result's type id; the value being assigned,
            ' scope and context are not examined.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Write branch: the value goes through ScriptUtils.UndoubleQuotes, so CommandType
            ' receives a String. The previous result is kept as this step's result so a chain
            ' continues on the connection.
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandType = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read branch: the raw CommandType value is passed to ExcelXlCmdTypeType.Result,
                ' so the returned result carries that type's id.
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandType
                accessor.result = ExcelXlCmdTypeType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLEDB connection variant; only the subject type id differs from the ODBC action.
    ''' </summary>
    Public Class action_oledbconnection_commandtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ExcelXlCmdTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandType = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandType
                accessor.result = ExcelXlCmdTypeType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot cache variant with the same read and write flow.
    ''' </summary>
    Public Class action_pivotcache_commandtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlCmdTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandType = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandType
                accessor.result = ExcelXlCmdTypeType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Query table variant; selected when the previous result's type id equals
    ''' ExcelQueryTableType.Id.
    ''' </summary>
    Public Class action_querytable_commandtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlCmdTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Both branches end with resolved set to True, and Execute returns the same object it
            ' stored in accessor.result.
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandType = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandType
                accessor.result = ExcelXlCmdTypeType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CommandType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same four ids as the CommandText resolver, comma-joined in registration order.
            Return ExcelODBCConnectionType.Id & "," & _
        ExcelOLEDBConnectionType.Id & "," & _
        ExcelPivotCacheType.Id & "," & _
        ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single result type serves all four subjects, because every action wraps its read
            ' value with ExcelXlCmdTypeType.
            Return ExcelXlCmdTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Registers the four actions in the same order as SubjectTypeIds, each created with
    ''' ResolverActionAttributes.None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 = New action_odbcconnection_commandtype(ResolverActionAttributes.None)
        _actions.Add(Action1)
        Dim Action2 = New action_oledbconnection_commandtype(ResolverActionAttributes.None)
        _actions.Add(Action2)
        Dim Action3 = New action_pivotcache_commandtype(ResolverActionAttributes.None)
        _actions.Add(Action3)
        Dim Action4 = New action_querytable_commandtype(ResolverActionAttributes.None)
        _actions.Add(Action4)
    End Sub
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "commandtype"
        End Get
    End Property
End Class
