' Makes XlSummaryRow resolvable on an ExcelType subject when accessed without arguments, producing
' a Result that names ExcelXlSummaryRowType and has no value. MEF picks the class up through its
' IElementResolver export. InitializeMetadata registers a single action: its CanHandle tests
' Has0Params, and its Execute assigns the result to the accessor, sets resolved and returns the
' result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlSummaryRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses attributes 0, while xlSummaryAbove and xlSummaryBelow register their actions as
        ' Constant.
        _actions.Add(New action_noparam(0))

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids duplicate SubjectTypeIds and ResultTypeIds, so edit both places together.
            MyBase.New("noparam", attributes, [ExcelType].Id, [ExcelXlSummaryRowType].Id)
        End Sub

    
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result
            ' xlSummaryAboveResolver and xlSummaryBelowResolver take this type id as their
            ' subject.
            r.TypeId = [ExcelXlSummaryRowType].Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSummaryRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return [ExcelXlSummaryRowType].Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Parent segment of excel.xlsummaryrow.xlsummaryabove and
            ' excel.xlsummaryrow.xlsummarybelow.
            Return "excel.xlsummaryrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId reports the shared Id, so instance and type lookups see the same string.
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsummaryrow"
        End Get
    End Property

#End Region
End Class
