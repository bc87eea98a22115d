' Exposes xlSummaryPivotTable, a constant member of ExcelXlSummaryReportTypeType that evaluates to
' the integer -4148 when reached without arguments. MEF finds it via its IElementResolver export,
' and InitializeMetadata registers a single action flagged Constant. CanHandle accepts that action
' only for the zero-parameter form, and Execute wraps the number with IntegerType.Result, places
' it on the accessor, flags it resolved and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSummaryPivotTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the report type from XlSummaryReportTypeResolver; the result is
            ' IntegerType, as in ResultTypeIds.
            MyBase.New("noparam", attributes, [ExcelXlSummaryReportTypeType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields -4148, while xlStandardSummary on the same subject yields 1.
            Dim r As Result = IntegerType.Result(-4148)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSummaryPivotTable"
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
            ' The parent id excel.xlsummaryreporttype plus the lowercase name.
            Return "excel.xlsummaryreporttype.xlsummarypivottable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A generic constant key.
            Return "constant"
        End Get
    End Property

#End Region
End Class
