' Lets scripts call Align on a shape range with two arguments: an alignment command and a
' relative-to tristate. InitializeMetadata builds one action and attaches the AlignCmd and
' RelativeTo parameters in that order. Execute reads them back positionally from accessor.param1
' and accessor.param2. CanHandle accepts the call only when the previous chain result is a shape
' range. The method produces no value, so the empty type is declared as the result and returned to
' the caller.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class AlignResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shaperange_align As New action_shaperange_align(Nothing)
        ' Parameters are added in argument order, so AlignCmd becomes param1 and RelativeTo
        ' becomes param2. Both are declared with False as the third argument.
        Dim action_shaperange_align_AlignCmdParam As New ElementResolverParameter("AlignCmd", OfficeMsoAlignCmdType.Id, False)
        action_shaperange_align.Add(action_shaperange_align_AlignCmdParam)
        Dim action_shaperange_align_RelativeToParam As New ElementResolverParameter("RelativeTo", OfficeMsoTriStateType.Id, False)
        action_shaperange_align.Add(action_shaperange_align_RelativeToParam)
        _actions.Add(action_shaperange_align)
    End Sub
    '''<summary>shaperange.align </summary>
    Public Class action_shaperange_align
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Declaring EmptyType as the result type marks this action as a call with no return
            ' value.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim element = accessor.prev.result.Obj

            ' Each argument goes through ScriptUtils.ParseAccessorParam before the call. Swapping
            ' param1 and param2 would pass the tristate where the command is expected.
            Dim paramAlignCmd As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim paramRelativeTo As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            element.Align(paramAlignCmd, paramRelativeTo)

            ' The result comes from EmptyType.Result, not from anything Align returns, so the
            ' script receives no value.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Align"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.align"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "align"
        End Get
    End Property

End Class
