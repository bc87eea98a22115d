' Stand-in for Excel (no Excel, no COM on these machines): the sheets of a workbook. A worksheet
' keeps its filled cells; a Range is a view on them.
Imports System.Text.RegularExpressions

Namespace Excel

    Public Class Sheets
        Inherits OfficeCollection(Of Worksheet)

        Private ReadOnly _workbook As Workbook

        Friend Sub New(workbook As Workbook)
            MyBase.New(Function(s) s.Name)
            _workbook = workbook
        End Sub

        Friend Property Active As Worksheet

        ''' <summary>A new sheet "SheetN" (N the count after it, or the next free number), made active.</summary>
        Public Function Add() As Worksheet
            Active = New Worksheet(_workbook, NextName("Sheet"))
            Items.Add(Active)
            Return Active
        End Function

        Friend Sub Remove(sheet As Worksheet)
            Items.Remove(sheet)
            If Active Is sheet Then Active = Items.FirstOrDefault()
        End Sub
    End Class

    Partial Public Class Worksheet
        Friend Const Rows As Integer = 1048576, Columns As Integer = 16384

        ''' <summary>The filled cells, by (row, column).</summary>
        Friend ReadOnly Store As New Dictionary(Of (Row As Integer, Column As Integer), Cell)

        Friend Sub New(parent As Workbook, name As String)
            Me.Parent = parent
            Me.Name = name
        End Sub

        Public Property Name As String
        Public ReadOnly Property Parent As Workbook

        Public ReadOnly Property Application As Application
            Get
                Return Parent.Application
            End Get
        End Property

        ''' <summary>All the cells of the sheet.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Rows, Columns)
            End Get
        End Property

        ''' <summary>Range("A1"), Range("A1:B2") or Range("A1", "B2") (the block from one to the other).</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim parts = (CStr(Cell1) & If(Cell2 Is Nothing, "", ":" & CStr(Cell2))).Split(":"c)
            Dim first = ParseCell(parts(0)), last = ParseCell(parts(parts.Length - 1))
            Return New Range(Me, Math.Min(first.Row, last.Row), Math.Min(first.Column, last.Column),
                             Math.Max(first.Row, last.Row), Math.Max(first.Column, last.Column))
        End Function

        Public Sub Delete()
            Parent.Worksheets.Remove(Me)
        End Sub

        ''' <summary>The filled cells as address (A1) and value, row by row.</summary>
        Friend Iterator Function Filled() As IEnumerable(Of KeyValuePair(Of String, Object))
            For Each key In Store.Keys.OrderBy(Function(k) k.Row).ThenBy(Function(k) k.Column)
                If Store(key).Value IsNot Nothing Then Yield New KeyValuePair(Of String, Object)(Excel.Range.Letters(key.Column) & key.Row, Store(key).Value)
            Next
        End Function

        Private Shared Function ParseCell(address As String) As (Row As Integer, Column As Integer)
            Dim m = Regex.Match(address.Trim(), "^\$?([A-Za-z]{1,3})\$?([0-9]{1,7})$")
            If Not m.Success Then Throw New ArgumentException("Not a cell address: " & address)
            Dim column = 0
            For Each c In m.Groups(1).Value.ToUpperInvariant()
                column = column * 26 + (AscW(c) - AscW("A"c) + 1)
            Next
            Dim row = CInt(m.Groups(2).Value)
            If row < 1 OrElse row > Rows OrElse column > Columns Then Throw New ArgumentException("Not a cell address: " & address)
            Return (row, column)
        End Function
    End Class

    ''' <summary>What a cell holds: its value and whether its font is bold.</summary>
    Friend Class Cell
        Public Value As Object
        Public Bold As Boolean
    End Class

End Namespace
