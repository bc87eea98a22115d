' Makes xlPivotCellDataPivotField available as a constant of the pivot-cell type, resolving to the
' integer 8 when it is used without arguments. MEF exports the class as an IElementResolver.
' InitializeMetadata supplies the single action, whose CanHandle filters by argument count and
' whose Execute records the constant on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> _
Public Class xlPivotCellDataPivotFieldResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant in the same way as the other pivot-cell member resolvers.
        Dim action_0 = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotCellDataPivotField"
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
            Return "excel.xlpivotcelltype.xlpivotcelldatapivotfield"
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

    ' action
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids must mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPivotCellTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any use with arguments is declined, and only the bare name resolves.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim constantResult As Result
            ' For example, xlPivotCellDataPivotField gives Result(8), one above
            ' xlPivotCellCustomSubtotal at 7.
            constantResult = IntegerType.Result(8)
            ' The accessor gets the result and the resolved flag before that same Result is
            ' returned.
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
