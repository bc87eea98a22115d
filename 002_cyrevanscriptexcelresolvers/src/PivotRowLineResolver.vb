' Resolves the PivotRowLine element from a pivot cell. When the previous step's result has the
' pivot cell type id, the member is read and handed on as a pivot-line result. InitializeMetadata
' registers one nested action, and the exported class declares the subject and result ids that
' action works with. CanHandle is the gate and Execute the read: Execute stores the new result on
' the accessor, flags it resolved and returns it. No assignment path exists.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotRowLineResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotRowLine"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotLineType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivotrowline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotrowline"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_pivotcell_pivotrowline(Nothing))
    End Sub

    Public Class action_pivotcell_pivotrowline
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotLineType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Execute assumes this check has passed, because it calls PivotRowLine on the previous
            ' result's object without testing its type again.
            Return accessor.prev.result.TypeId = ExcelPivotCellType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim prop = obj.PivotRowLine()
            accessor.result = ExcelPivotLineType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
