' Exposes workbook.removeuser(Index) to scripts through a single MEF-exported resolver action.
' CanHandle accepts a previous result of workbook type. Execute parses the first accessor
' parameter, calls RemoveUser with it on the workbook, and yields an empty result. That result
' matches the EmptyType id given to the base constructor and to ResultTypeIds.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveUserResolver
    Inherits AbstractExcelResolver

    'workbook.removeuser(Index)
    Public Class action_workbook_removeuser
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, _
                         ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Selection depends only on the previous result being a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' param1 is read without a parameter-count check, unlike the branching Execute methods
            ' of the multi-case resolvers. ParseAccessorParam produces the value passed as Index.
            Dim Index_val = ScriptUtils.ParseAccessorParam(accessor.param1)
            
            o.RemoveUser(Index_val)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 As New action_workbook_removeuser(CType(0, ResolverActionAttributes))
        ' Index is declared with the integer type id and is the only registered parameter, which
        ' Execute reads from param1.
        Dim param_0 As New ElementResolverParameter("Index", IntegerType.Id, False)
        act_0.Add(param_0)
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveUser"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.removeuser"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removeuser"
        End Get
    End Property

End Class
