' Stand-in for Excel (no Excel, no COM on these machines): a range, a view on a block of a
' worksheet's cells, whose state lives in the worksheet; and the font of a range.
Imports System.Globalization

Namespace Excel

    Public Class Range
        Private ReadOnly _top, _left, _bottom, _right As Integer

        Friend Sub New(sheet As Worksheet, top As Integer, left As Integer, bottom As Integer, right As Integer)
            If top < 1 OrElse left < 1 OrElse bottom > Worksheet.Rows OrElse right > Worksheet.Columns Then
                Throw New ArgumentException("The range lies outside the sheet.")
            End If
            Worksheet = sheet
            _top = top
            _left = left
            _bottom = bottom
            _right = right
        End Sub

        Public ReadOnly Property Worksheet As Worksheet

        Public ReadOnly Property Parent As Worksheet
            Get
                Return Worksheet
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>The number of cells.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return (_bottom - _top + 1) * (_right - _left + 1)
            End Get
        End Property

        ''' <summary>Absolute A1 address: "$A$1", or "$A$1:$B$2" for a block.</summary>
        Public ReadOnly Property Address As String
            Get
                Dim first = "$" & Letters(_left) & "$" & _top
                If Count = 1 Then Return first
                Return first & ":$" & Letters(_right) & "$" & _bottom
            End Get
        End Property

        ''' <summary>
        ''' The first cell's value (Nothing when empty); a set fills every cell. Text that reads as a
        ''' number (invariant culture) is stored as a number, as Excel does with what is typed.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim cell As Cell = Nothing
                Return If(Worksheet.Store.TryGetValue((_top, _left), cell), cell.Value, Nothing)
            End Get
            Set(value As Object)
                Dim number As Double
                If TypeOf value Is String AndAlso Double.TryParse(CStr(value), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then value = number
                For Each cell In EachCell()
                    cell.Value = value
                Next
            End Set
        End Property

        ''' <summary>The first cell's value as shown ("" when empty).</summary>
        Public ReadOnly Property Text As String
            Get
                Return Format(Value)
            End Get
        End Property

        ''' <summary>The cell at that row and column of this range, counted from 1.</summary>
        Public Function Item(RowIndex As Object, ColumnIndex As Object) As Range
            Dim r = _top + ToInt(RowIndex) - 1, c = _left + ToInt(ColumnIndex) - 1
            Return New Range(Worksheet, r, c, r, c)
        End Function

        ''' <summary>The same-sized range moved down and right (negative: up and left).</summary>
        Public Function Offset(Optional RowOffset As Object = 0, Optional ColumnOffset As Object = 0) As Range
            Dim dr = ToInt(RowOffset), dc = ToInt(ColumnOffset)
            Return New Range(Worksheet, _top + dr, _left + dc, _bottom + dr, _right + dc)
        End Function

        ''' <summary>Empties the cells, values and formats.</summary>
        Public Function Clear() As Boolean
            For Each key In Worksheet.Store.Keys.Where(AddressOf Holds).ToList()
                Worksheet.Store.Remove(key)
            Next
            Return True
        End Function

        ''' <summary>Copies values and formats to the block that starts at the destination's first cell.</summary>
        Public Function Copy(Destination As Object) As Boolean
            Dim target = DirectCast(Destination, Range)
            For r = _top To _bottom
                For c = _left To _right
                    Dim key = (target._top + r - _top, target._left + c - _left)
                    Dim cell As Cell = Nothing
                    If Worksheet.Store.TryGetValue((r, c), cell) Then
                        target.Worksheet.Store(key) = New Cell With {.Value = cell.Value, .Bold = cell.Bold}
                    Else
                        target.Worksheet.Store.Remove(key)
                    End If
                Next
            Next
            Return True
        End Function

        Private Function Holds(key As (Row As Integer, Column As Integer)) As Boolean
            Return key.Row >= _top AndAlso key.Row <= _bottom AndAlso key.Column >= _left AndAlso key.Column <= _right
        End Function

        ''' <summary>Every cell of the range, made in the sheet where it is not yet.</summary>
        Friend Iterator Function EachCell() As IEnumerable(Of Cell)
            For r = _top To _bottom
                For c = _left To _right
                    Dim cell As Cell = Nothing
                    If Not Worksheet.Store.TryGetValue((r, c), cell) Then
                        cell = New Cell()
                        Worksheet.Store((r, c)) = cell
                    End If
                    Yield cell
                Next
            Next
        End Function

        ''' <summary>The filled cells of the range that are in the sheet.</summary>
        Friend Function StoredCells() As IEnumerable(Of Cell)
            Return Worksheet.Store.Where(Function(p) Holds(p.Key)).Select(Function(p) p.Value)
        End Function

        Friend Shared Function Letters(column As Integer) As String
            Dim s = ""
            While column > 0
                s = ChrW(AscW("A"c) + (column - 1) Mod 26) & s
                column = (column - 1) \ 26
            End While
            Return s
        End Function

        Friend Shared Function Format(value As Object) As String
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ToInt(value As Object) As Integer
            Return Convert.ToInt32(value, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        ''' <summary>True when every cell of the range is bold; a set (True/False, as text too) applies to every cell.</summary>
        Public Property Bold As Object
            Get
                Return _range.StoredCells().Count(Function(c) c.Bold) = _range.Count
            End Get
            Set(value As Object)
                Dim bold = Convert.ToBoolean(value, CultureInfo.InvariantCulture)
                For Each cell In _range.EachCell()
                    cell.Bold = bold
                Next
            End Set
        End Property
    End Class

End Namespace
