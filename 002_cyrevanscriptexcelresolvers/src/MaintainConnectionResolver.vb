' Exposes the MaintainConnection setting of OLE DB connections, pivot caches and query tables to
' script through a single resolver. The resolver is exported to MEF as an IElementResolver.
' InitializeMetadata adds one nested action per subject type to the inherited _actions list. Each
' action's CanHandle tests the type id of the preceding element's result. Execute then either
' writes the property or reads it, using late binding on the wrapped object. A read is wrapped
' with BooleanType.Result, while a write returns the subject unchanged so the chain continues on
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaintainConnectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action for subjects whose result type id is ExcelOLEDBConnectionType.Id. The pivot cache and
    ''' query table actions below differ only in that id and in the label passed to the base
    ''' constructor.
    ''' </summary>
    Public Class action_oledbconnection_maintainconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes a label, the attributes, the subject type id that CanHandle checks and the
            ' Boolean type id that the read branch of Execute produces.
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, _
                        BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Matching depends only on the previous element's result type id. accessor.prev and
            ' its result are dereferenced without a check, so both must be set before this is
            ' called.
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' isSettingValue chooses between assignment and read. Both branches set resolved to
            ' True, so the element is marked as handled either way.
            If (accessor.isSettingValue) Then
                ' The Boolean value goes through UndoubleQuotes and is kept as a String. Any
                ' conversion to the property's own type happens in the late-bound assignment
                ' below.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                ' This is a late-bound call on an Object-typed variable, so the member is looked
                ' up at run time. A subject without MaintainConnection fails here rather than at
                ' compile time.
                srcObj.MaintainConnection = val
                ' On assignment the result is the subject itself, not a Boolean, so the next
                ' element in the chain still resolves against the same connection.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MaintainConnection
                ' BooleanType.Result wraps the raw value so its TypeId matches the Boolean id
                ' declared for this action.
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read and write logic as the OLE DB action, selected when the previous result is typed
    ''' as a pivot cache.
    ''' </summary>
    Public Class action_pivotcache_maintainconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, _
                        BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                srcObj.MaintainConnection = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MaintainConnection
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read and write logic again, selected when the previous result is typed as a query
    ''' table.
    ''' </summary>
    Public Class action_querytable_maintainconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, _
                        BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim srcObj As Object = accessor.prev.result.Obj
                srcObj.MaintainConnection = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim srcObj As Object = accessor.prev.result.Obj
                Dim retVal As Object = srcObj.MaintainConnection
                accessor.result = BooleanType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Each action tests a different type id in CanHandle, so at most one of the three accepts
        ' a given subject. All three are created with ResolverActionAttributes.None.
        Dim oledbConnectionAction As New action_oledbconnection_maintainconnection(ResolverActionAttributes.None)
        Me._actions.Add(oledbConnectionAction)
        Dim pivotCacheAction As New action_pivotcache_maintainconnection(ResolverActionAttributes.None)
        Me._actions.Add(pivotCacheAction)
        Dim queryTableAction As New action_querytable_maintainconnection(ResolverActionAttributes.None)
        Me._actions.Add(queryTableAction)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MaintainConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The three ids the actions match, joined with commas and no spaces. With ids A, B and
            ' C the value is "A,B,C".
            Return ExcelOLEDBConnectionType.Id + "," + ExcelPivotCacheType.Id + "," + _
                    ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id is available without an instance. TypeId returns this same value for the
    ''' instance-level override, which keeps the two in agreement.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.maintainconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "maintainconnection"
        End Get
    End Property

End Class
