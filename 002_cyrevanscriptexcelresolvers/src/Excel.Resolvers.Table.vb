' Resolves Table on a range by calling the range's Table member with zero, one or two script
' arguments, and wraps whatever comes back as an ObjectType result. InitializeMetadata declares
' RowInput and ColumnInput on one action, and Execute chooses the call shape from the accessor's
' Has0Params, Has1Params and Has2Params flags. Each supplied argument goes through
' ScriptUtils.ParseAccessorParam before the call. The accessor carries the range in through prev
' and the outcome out through result and resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel Table resolver, subject type: ExcelRangeType, result type: ObjectType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' Table : parameter:
        Dim action As New action_range_table(0)
        ' Declaration order matters: the first script argument lines up with RowInput and the
        ' second with ColumnInput, matching param1 and param2 in Execute.
        action.Add(New ElementResolverParameter("RowInput", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("ColumnInput", ObjectType.Id, False))
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Table"
        End Get
    End Property

    ''' <summary>
    ''' Table property: subject type is ExcelRangeType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Table property: result type is ObjectType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'objecttype
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.table"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "table"
        End Get
    End Property

    ' Table action: range.table
    Public Class action_range_table
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Only a range result is accepted; the parameter count is not examined here and is left to
        ''' Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Flags are tested from fewest arguments to most; if none of the three holds, nothing
            ' is assigned, resolved is left as it was, and whatever accessor.result already holds
            ' is returned.
            If (accessor.Has0Params) Then
                Dim prev_result_obj = accessor.prev.result.Obj
                Dim result_obj = prev_result_obj.Table
                accessor.result = ObjectType.Result(result_obj)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim prev_result_obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, for example range.Table(x), only the parsed param1 is passed,
                ' so the call receives the row input alone.
                Dim result_obj = prev_result_obj.Table(param1)
                accessor.result = ObjectType.Result(result_obj)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim prev_result_obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed values are passed in order, param1 then param2, so swapping them in
                ' a script swaps the row and column inputs.
                Dim result_obj = prev_result_obj.Table(param1, param2)
                accessor.result = ObjectType.Result(result_obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function ' Execute
    End Class

End Class
