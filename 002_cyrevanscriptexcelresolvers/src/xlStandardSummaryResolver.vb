' Registers xlStandardSummary, a constant member of ExcelXlSummaryReportTypeType that resolves to
' the integer 1 when accessed with no arguments. The class becomes available to MEF through its
' IElementResolver export, and InitializeMetadata adds one action carrying
' ResolverActionAttributes.Constant. CanHandle admits only the zero-parameter form, and Execute
' produces the IntegerType result, records it on the accessor and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlStandardSummaryResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the type resolved by XlSummaryReportTypeResolver; both ids mirror the
            ' metadata below.
            MyBase.New("noparam", attributes, [ExcelXlSummaryReportTypeType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' xlStandardSummary yields 1, whereas xlSummaryPivotTable on the same subject yields
            ' -4148.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlStandardSummary"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSummaryReportTypeType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' The parent id excel.xlsummaryreporttype followed by the lowercase constant name.
            Return "excel.xlsummaryreporttype.xlstandardsummary"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A generic key shared with the other constants.
            Return "constant"
        End Get
    End Property

#End Region
End Class
