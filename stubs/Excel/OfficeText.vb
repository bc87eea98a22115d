' Stand-in for Excel and Office (no Excel, no COM on these machines): a sheet's shapes, of which
' only text boxes are made, and the text of a text box with its font and glow. Nothing is drawn;
' the text is kept in the text frame, and a text range is a view on part of it.
Namespace Excel

    Public Class Shapes
        Inherits OfficeCollection(Of Shape)

        Public Function AddTextbox(Orientation As Object, Left As Object, Top As Object, Width As Object, Height As Object) As Shape
            Dim s As New Shape()
            Items.Add(s)
            Return s
        End Function
    End Class

    Public Class Shape
        Public ReadOnly Property TextFrame2 As New TextFrame2()
    End Class

    Public Class TextFrame2
        Friend Text As String = ""

        ''' <summary>The whole text.</summary>
        Public ReadOnly Property TextRange As New TextRange2(Me, 1, -1)
    End Class

    Public Class TextRange2
        Private ReadOnly _frame As TextFrame2
        Private ReadOnly _start As Integer
        Private ReadOnly _length As Integer   ' -1: to the end of the text

        Friend Sub New(frame As TextFrame2, start As Integer, length As Integer)
            _frame = frame
            _start = start
            _length = length
        End Sub

        Public ReadOnly Property Font As New Font2()

        Public Property Text As String
            Get
                Dim all = _frame.Text
                Dim first = Math.Min(_start - 1, all.Length)
                Return all.Substring(first, If(_length < 0, all.Length - first, Math.Min(_length, all.Length - first)))
            End Get
            Set(value As String)
                Dim all = _frame.Text
                Dim first = Math.Min(_start - 1, all.Length)
                Dim part = Text.Length
                _frame.Text = all.Substring(0, first) & value & all.Substring(first + part)
            End Set
        End Property

        ''' <summary>The part of this range's text from Start (1-based) for Length characters.</summary>
        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As TextRange2
            Dim s = If(Start Is Nothing, 1, CInt(Start))
            Dim n = If(Length Is Nothing, -1, CInt(Length))
            If _length >= 0 AndAlso (n < 0 OrElse s - 1 + n > _length) Then n = Math.Max(0, _length - (s - 1))
            Return New TextRange2(_frame, _start + s - 1, n)
        End Function
    End Class

    Public Class Font2
        ' MsoTriState: -1 true, 0 false.
        Public Property Bold As Integer
        Public ReadOnly Property Glow As New GlowFormat()
    End Class

    Public Class GlowFormat
        Public Property Radius As Single
    End Class

End Namespace
