' Exposes xlPivotCellPivotItem as a constant script element on the pivot-cell-type type, which
' XlPivotCellTypeResolver produces, and resolves it to an integer. InitializeMetadata registers
' the one nested action. CanHandle accepts a parameterless accessor, and Execute stores the
' integer result on it and marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlPivotCellPivotItemResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant, paired with the "constant" image key, marks a fixed value; the parent type
        ' resolver uses None.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotCellPivotItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotCellTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The id nests under "excel.xlpivotcelltype", the Id of the parent type resolver.
            Return "excel.xlpivotcelltype.xlpivotcellpivotitem"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids mirror SubjectTypeIds and ResultTypeIds and must change together.
            MyBase.New("noparam", attributes, ExcelXlPivotCellTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an accessor that reports Has0Params is accepted.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(1) yields the result for 1, which is assigned,
            ' flagged resolved and returned. Among the cell-type constants shown, xlPivotCellValue
            ' returns 0 and xlPivotCellSubtotal returns 2, so this value is distinct.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
