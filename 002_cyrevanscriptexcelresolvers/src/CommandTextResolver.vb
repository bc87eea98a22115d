' Exposes the CommandText property of ODBC connections, OLEDB connections, pivot caches and query
' tables to the script engine as an IElementResolver exported through MEF. InitializeMetadata
' registers one nested action per subject type. Each action's CanHandle accepts the accessor only
' when the previous step's result carries that action's subject type id. Its Execute then writes
' or reads CommandText on the object held in that previous result. Reads wrap the text as an
' ObjectType result, while writes hand back the previous result so a chain stays on the same
' subject. SubjectTypeIds lists the same four type ids the actions check, so both must change
' together when a subject type is added or removed.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute is what lets MEF composition that imports IElementResolver discover this
''' class; without it the resolver would not be found that way.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CommandTextResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Shared so the id is available without an instance; TypeId returns this same value.
    ''' </summary>
    Shared ReadOnly Property Id As String
        Get
            Return "excel.commandtext"
        End Get
    End Property

    ''' <summary>
    ''' Action for an ODBC connection subject.
    ''' </summary>
    Public Class action_odbcconnection_commandtext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the attributes, the subject type id
            ' this action works on and the result type id it yields. The result is ObjectType
            ' because CommandText is handed back without a more specific script type.
            MyBase.New("odbcconnection", attributes, ExcelODBCConnectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides the match; scope, context and
            ' the accessor's value play no part. If the previous step yielded a query table, this
            ' returns False and the querytable action accepts instead.
            If accessor.prev.result.TypeId = ExcelODBCConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Write branch: the incoming value goes through ScriptUtils.UndoubleQuotes before
            ' assignment. accessor.result is then set back to the previous result, so a following
            ' step still works on the connection rather than on the text just written.
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandText = aoSubject
                accessor.result = accessor.prev.result
                ' Both branches set resolved to True, so this method has no path that leaves the
                ' accessor unresolved once Execute runs.
                accessor.resolved = True
            Else
                ' Read branch: the current CommandText is wrapped by ObjectType.Result, giving
                ' later steps a result tagged with ObjectType's id.
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandText
                accessor.result = ObjectType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLEDB connection variant; it matches the ODBC action line for line except for the subject
    ''' type id it registers and checks.
    ''' </summary>
    Public Class action_oledbconnection_commandtext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ObjectType.Id)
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
                oInvoker.CommandText = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandText
                accessor.result = ObjectType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot cache variant, with the same write-returns-subject and read-wraps-value behaviour.
    ''' </summary>
    Public Class action_pivotcache_commandtext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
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
                oInvoker.CommandText = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandText
                accessor.result = ObjectType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Query table variant; same flow, keyed on ExcelQueryTableType.Id.
    ''' </summary>
    Public Class action_querytable_commandtext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandText = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                Dim oResult = oInvoker.CommandText
                accessor.result = ObjectType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CommandText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated with no spaces, in the same order in which InitializeMetadata
            ' registers the actions.
            Return ExcelODBCConnectionType.Id & "," & _
        ExcelOLEDBConnectionType.Id & "," & _
        ExcelPivotCacheType.Id & "," & _
        ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Adds the four actions with no attributes. Each tests a different subject type id, so as long
    ''' as those ids differ, at most one action matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 = New action_odbcconnection_commandtext(ResolverActionAttributes.None)
        _actions.Add(Action1)
        Dim Action2 = New action_oledbconnection_commandtext(ResolverActionAttributes.None)
        _actions.Add(Action2)
        Dim Action3 = New action_pivotcache_commandtext(ResolverActionAttributes.None)
        _actions.Add(Action3)
        Dim Action4 = New action_querytable_commandtext(ResolverActionAttributes.None)
        _actions.Add(Action4)
    End Sub
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "commandtext"
        End Get
    End Property
End Class
