' Exposes xlPercentDifferenceFrom as a constant script element on the pivot-field-calculation
' type, resolving to an integer. The one nested action is registered in InitializeMetadata.
' CanHandle accepts a parameterless accessor, and Execute sets that accessor's integer result and
' marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlPercentDifferenceFromResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant marks a fixed-value element and matches the "constant" image key below.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPercentDifferenceFrom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFieldCalculationType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The id follows the field-calculation prefix pattern used by the sibling constants.
            Return "excel.xlpivotfieldcalculation.xlpercentdifferencefrom"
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
            ' These must stay equal to SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The method returns True only when the accessor reports Has0Params.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(4) produces the result for 4, which lands in
            ' accessor.result with resolved set and is returned. No other field-calculation
            ' constant shown uses 4.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
