' Defines one MEF-exported member resolver for the totals-calculation type. A zero-parameter
' reference to xlTotalsCalculationVar on an ExcelXlTotalsCalculationType subject resolves to the
' integer 8.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationVarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Unlike the other member resolvers shown, this one registers its action with the ByRef
        ' attribute rather than Convertaion.
        _actions.Add(New action_noparam(ResolverActionAttributes.ByRef))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationVar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTotalsCalculationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationvar"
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
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must match this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlTotalsCalculationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is stored on the accessor and marked resolved before it is returned, so
            ' the caller can read it from the accessor as well as from the return value.
            Dim res As Result = IntegerType.Result(8)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
