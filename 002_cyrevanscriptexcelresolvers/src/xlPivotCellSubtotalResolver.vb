' Exposes xlPivotCellSubtotal as a constant script element on the pivot-cell-type type that
' resolves to an integer. The one nested action is added in InitializeMetadata. Its CanHandle
' accepts parameterless accessors, and its Execute assigns the integer result to the accessor and
' marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The export under the IElementResolver contract lets MEF composition discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPivotCellSubtotalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag agrees with the "constant" image key; XlPivotCellTypeResolver passes
        ' None instead.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPivotCellSubtotal"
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
            ' The id extends the "excel.xlpivotcelltype" prefix of the parent type resolver.
            Return "excel.xlpivotcelltype.xlpivotcellsubtotal"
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
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds and must stay
            ' consistent with them.
            MyBase.New("noparam", attributes, ExcelXlPivotCellTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor is accepted exactly when Has0Params is true.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute builds IntegerType.Result(2), stores it on the accessor, sets resolved and
            ' returns it. The same 2 appears in xlDataFieldScope and xlDifferenceFrom, which are
            ' told apart only by their subject types and Ids.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
