' Stand-in for Office (no Office, no COM on these machines): the plain list behind the Office
' collections that Excel hands out. Item takes a 1-based number or, where the collection has
' keys, a key (compared without case); a missing item is an error, as in Office.
Namespace Excel

    Public Class OfficeCollection(Of T)
        Protected ReadOnly Items As New List(Of T)
        Private ReadOnly _key As Func(Of T, String)

        Public Sub New(Optional key As Func(Of T, String) = Nothing)
            _key = key
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>prefix and the count after one more item, or the next number that no item is named.</summary>
        Protected Function NextName(prefix As String) As String
            Dim n = Items.Count + 1
            While Items.Exists(Function(x) _key(x) = prefix & n)
                n += 1
            End While
            Return prefix & n
        End Function

        Public Function Item(index As Object) As T
            If TypeOf index Is String AndAlso _key IsNot Nothing Then
                For Each x In Items
                    If String.Equals(_key(x), CStr(index), StringComparison.OrdinalIgnoreCase) Then Return x
                Next
                Throw New ArgumentException("No item named " & CStr(index) & ".")
            End If
            Dim i = Convert.ToInt32(index, Globalization.CultureInfo.InvariantCulture)
            If i < 1 OrElse i > Items.Count Then Throw New ArgumentException("No item " & i & ".")
            Return Items(i - 1)
        End Function
    End Class

End Namespace
