' Exposes xlNoAdditionalCalculation as a constant script element on the pivot-field-calculation
' type that resolves to an integer. InitializeMetadata adds the one nested action. CanHandle
' admits a parameterless accessor, and Execute assigns the integer result to it and marks it
' resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export under the IElementResolver contract allows a composition container to discover
''' this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNoAdditionalCalculationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag agrees with the "constant" image key returned below.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlNoAdditionalCalculation"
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
            ' The id extends the field-calculation prefix with the lowercased element name.
            Return "excel.xlpivotfieldcalculation.xlnoadditionalcalculation"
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
            ' These ids mirror SubjectTypeIds and ResultTypeIds, so any edit must cover both.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides acceptance; accessors that report parameters are refused.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal -4143 is negative, unlike the other field-calculation values shown (2,
            ' 3, 4, 6, 8 and 9). The result IntegerType.Result builds from it is stored, flagged
            ' resolved and returned.
            Dim result As Result = IntegerType.Result(-4143)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
