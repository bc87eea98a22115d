' Exposes the query tables collection of an Excel worksheet as one step in a script element chain.
' The Export attribute lets MEF discover the class as an IElementResolver. InitializeMetadata
' registers its single action, and the metadata properties describe it as turning a worksheet
' subject into a query tables result under the id excel.querytables. At run time CanHandle gates
' the action on the previous step's result type. Execute then reads QueryTables from that result's
' object and stores the wrapped value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class QueryTablesResolver
    Inherits AbstractExcelCollectionResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The action takes no parameters and is built with ResolverActionAttributes.None; it is
        ' the only action this override adds to _actions.
        Dim action_worksheet_querytables As New action_worksheet_querytables(ResolverActionAttributes.None)

        _actions.Add(action_worksheet_querytables)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "QueryTables"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelQueryTablesType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.querytables"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "querytables"
        End Get
    End Property

#End Region

#Region "Query Tables action"
    Public Class action_worksheet_querytables
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelQueryTablesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared, so scope and context play no
            ' part. This assumes accessor.prev and its result were already set by an earlier step.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim h = obj.QueryTables

            ' The collection is wrapped as an ExcelQueryTablesType result. A following step must
            ' accept that type id to chain on from here.
            accessor.result = ExcelQueryTablesType.Result(h)

            ' Resolved is set only after the result is stored, so an exception from the property
            ' read leaves the accessor unresolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
