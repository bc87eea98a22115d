' Exposes XlSummaryReportType as a zero-argument element of ExcelType whose value is a Result
' carrying only the ExcelXlSummaryReportTypeType id. MEF finds the class via its IElementResolver
' export, and InitializeMetadata adds one action to _actions. CanHandle restricts that action to
' accesses without parameters, and Execute records the result and the resolved flag on the
' accessor before returning that result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlSummaryReportTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attributes value 0 differs from the Constant flag used by xlStandardSummary and
        ' xlSummaryPivotTable.
        _actions.Add(New action_noparam(0))

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids equal to SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, [ExcelType].Id, [ExcelXlSummaryReportTypeType].Id)
        End Sub

    
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result
            ' No value is attached; this type id alone is what xlStandardSummaryResolver and
            ' xlSummaryPivotTableResolver list as their subject.
            r.TypeId = [ExcelXlSummaryReportTypeType].Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSummaryReportType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return [ExcelXlSummaryReportTypeType].Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.xlsummaryreporttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsummaryreporttype"
        End Get
    End Property

#End Region
End Class
