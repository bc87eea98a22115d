' Exposes range.removeduplicates to scripts with zero, one or two arguments through a single
' MEF-exported resolver action. CanHandle accepts a previous result of range type. Execute picks a
' branch by parameter count, parses Columns and Header with ScriptUtils.ParseAccessorParam, and
' calls RemoveDuplicates on the range. Every branch hands the range itself on as the result, so
' further elements can chain on it, while ResultTypeIds reports the empty type id.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveDuplicatesResolver
    Inherits AbstractExcelResolver

    'range.removeduplicates(Columns, Header)
    Public Class action_range_removeduplicates
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, _
                         ExcelRangeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branches are tested in the order 0, 1, 2 parameters. With three or more
            ' parameters none of them runs, resolved is left unchanged, and whatever
            ' accessor.result already held is returned.
            If accessor.Has0Params Then
                Dim o = accessor.prev.result.Obj
                o.RemoveDuplicates()
                ' Passing the previous result through keeps the range as the chain's current
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            'Case 1: range.removeduplicates(Columns As Variant)
            ElseIf accessor.Has1Params Then
                Dim o = accessor.prev.result.Obj
                Dim Columns_val = ScriptUtils.ParseAccessorParam(accessor.param1)
                
                o.RemoveDuplicates(Columns_val)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            'Case 2: range.removeduplicates(Columns As Variant, Header As xlYesNoGuess)
            ElseIf accessor.Has2Params Then
                Dim o = accessor.prev.result.Obj
                ' Arguments are parsed by position: param1 becomes Columns and param2 becomes
                ' Header, in the same order as the registration in InitializeMetadata.
                Dim Columns_val = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Header_val = ScriptUtils.ParseAccessorParam(accessor.param2)
                
                o.RemoveDuplicates(Columns_val, Header_val)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 As New action_range_removeduplicates(CType(0, ResolverActionAttributes))
        ' Columns is declared with the general object type id, matching the Variant in the case
        ' comment on the one-parameter branch. Header uses the yes/no/guess enumeration type id.
        Dim param_0 As New ElementResolverParameter("Columns", ObjectType.Id, False)
        act_0.Add(param_0)
        Dim param_1 As New ElementResolverParameter("Header", ExcelXlYesNoGuessType.Id, False)
        act_0.Add(param_1)
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveDuplicates"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.removeduplicates"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removeduplicates"
        End Get
    End Property

End Class
