' Stand-in for Excel (no Excel, no COM on these machines): the workbooks of the application. A
' workbook is saved as plain text, one line per sheet name and one tab-led line per filled cell
' (address, value), and opened from that text.
Imports System.IO

Namespace Excel

    Public Class Workbooks
        Inherits OfficeCollection(Of Workbook)

        Private ReadOnly _application As Application

        Friend Sub New(application As Application)
            MyBase.New(Function(w) w.Name)
            _application = application
        End Sub

        ''' <summary>The workbook added or opened last.</summary>
        Friend Property Active As Workbook

        ''' <summary>A new workbook "BookN" (N the count after it, or the next free number) with one sheet, made active.</summary>
        Public Function Add() As Workbook
            Dim book As New Workbook(_application, NextName("Book"))
            book.Worksheets.Add()
            Return Activate(book)
        End Function

        ''' <summary>The workbook saved in that file, named after it; a missing file is an error.</summary>
        Public Function Open(Filename As Object) As Workbook
            Dim file = Path.GetFullPath(CStr(Filename))
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("No such file: " & file, file)
            Dim book As New Workbook(_application, Path.GetFileName(file)) With {.FullName = file}
            Dim sheet As Worksheet = Nothing
            For Each line In IO.File.ReadAllLines(file)
                Dim fields = line.Split(ControlChars.Tab)
                If Not line.StartsWith(ControlChars.Tab) Then
                    sheet = book.Worksheets.Add()
                    sheet.Name = line
                ElseIf sheet IsNot Nothing AndAlso fields.Length = 3 Then
                    sheet.Range(fields(1)).Value = fields(2)
                End If
            Next
            If book.Worksheets.Count = 0 Then book.Worksheets.Add()
            Return Activate(book)
        End Function

        Private Function Activate(book As Workbook) As Workbook
            Items.Add(book)
            Active = book
            Return book
        End Function
    End Class

    Partial Public Class Workbook

        Friend Sub New(application As Application, name As String)
            Me.Application = application
            Me.Name = name
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Name As String

        ''' <summary>The file it was saved to or opened from (Nothing before that).</summary>
        Friend Property FullName As String
        Public ReadOnly Property Worksheets As Sheets

        Public ReadOnly Property Parent As Application
            Get
                Return Application
            End Get
        End Property

        ''' <summary>Writes the workbook to its file; one never saved has no file yet and keeps to memory.</summary>
        Public Sub Save()
            If FullName Is Nothing Then Return
            Using w As New StreamWriter(FullName)
                For i = 1 To Worksheets.Count
                    Dim sheet = Worksheets.Item(i)
                    w.WriteLine(sheet.Name)
                    For Each cell In sheet.Filled()
                        w.WriteLine(ControlChars.Tab & cell.Key & ControlChars.Tab & Range.Format(cell.Value))
                    Next
                Next
            End Using
        End Sub

        ''' <summary>Saves to that file, whose name the workbook takes; the format is not read.</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            FullName = Path.GetFullPath(CStr(Filename))
            _Name = Path.GetFileName(FullName)
            Save()
        End Sub
    End Class

End Namespace
