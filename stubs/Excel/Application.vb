' Stand-in for Excel (no Excel, no COM on these machines): the application that
' CreateObject("Excel.Application") makes. It keeps its workbooks, sheets and cells as plain
' state; nothing is shown on a screen.
Imports System.Runtime.InteropServices

Namespace Excel

    <ProgId("Excel.Application")>
    Partial Public Class Application

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Property Visible As Boolean
        Public ReadOnly Property Name As String = "Microsoft Excel"
        Public ReadOnly Property Version As String = "16.0"

        ' Excel's creator code, "XCEL".
        Public ReadOnly Property Creator As Integer = 1480803660

        ' XlCalculation: xlCalculationAutomatic (-4105) at start.
        Public Property Calculation As Integer = -4105

        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction()
        Public ReadOnly Property Dialogs As New Dialogs()

        ' The formats that Find and Replace search for and put in.
        Public Property FindFormat As New CellFormat()
        Public Property ReplaceFormat As New CellFormat()

        ''' <summary>The active workbook's active sheet (Nothing when no workbook is open).</summary>
        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Workbooks.Active?.Worksheets.Active
            End Get
        End Property

        ''' <summary>A range of the active sheet: Range("A1"), Range("A1:B2"), Range("A1", "B2").</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Return ActiveSheet.Range(Cell1, Cell2)
        End Function

        ''' <summary>Cells hold values, not formulas, here: there is nothing to recalculate.</summary>
        Public Sub Calculate()
        End Sub
    End Class

    ''' <summary>A search or replace format; Find and Replace are not run here, so it has no members.</summary>
    Public Class CellFormat
    End Class

End Namespace
