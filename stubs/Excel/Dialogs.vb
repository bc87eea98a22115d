' Stand-in for Excel (no Excel, no COM on these machines): the built-in dialogs. None is shown:
' nothing may wait for a person, so Show returns at once as if accepted.
Imports System.Globalization

Namespace Excel

    Public Class Dialogs
        Private ReadOnly _dialogs As New Dictionary(Of Integer, Dialog)

        ''' <summary>How many built-in dialogs have been reached through Item.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return _dialogs.Count
            End Get
        End Property

        ''' <summary>The dialog of that XlBuiltInDialog number, the same object each time.</summary>
        Public Function Item(Index As Object) As Dialog
            Dim n = Convert.ToInt32(Index, CultureInfo.InvariantCulture)
            If Not _dialogs.ContainsKey(n) Then _dialogs(n) = New Dialog()
            Return _dialogs(n)
        End Function
    End Class

    Public Class Dialog
        Public Function Show() As Boolean
            Return True
        End Function
    End Class

End Namespace
