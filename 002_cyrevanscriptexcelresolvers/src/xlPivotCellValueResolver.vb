' Exposes xlPivotCellValue as a constant script element under the pivot-cell-type type, resolving
' to an integer. InitializeMetadata registers the single nested action. CanHandle accepts an
' accessor that reports Has0Params, and Execute writes the integer result onto the accessor and
' marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export under IElementResolver makes this resolver discoverable through composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotCellValueResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag pairs with the "constant" image key below.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotCellValue"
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
            ' The id nests under the parent type's "excel.xlpivotcelltype" prefix.
            Return "excel.xlpivotcelltype.xlpivotcellvalue"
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
            ' These ids must match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPivotCellTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any accessor that does not report Has0Params gets False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(0) produces the result for 0, which is stored in
            ' accessor.result, flagged resolved and returned. Zero is a real constant here, not an
            ' empty marker; xlSelectionScope returns 0 as well, under a different subject type.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
