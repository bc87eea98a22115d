' Stand-in for Office (no Office, no COM on these machines): the file dialog that Excel hands out.
' Nobody may be waited for here, so Show accepts at once: its selected item is InitialFileName.
Namespace Excel

    Public Class FileDialog
        Public Property Title As String = ""
        Public Property InitialFileName As String = ""
        Public ReadOnly Property SelectedItems As New FileDialogSelectedItems()
        Public ReadOnly Property Filters As New FileDialogFilters()

        ''' <summary>-1 (accepted), with InitialFileName as the selected item.</summary>
        Public Function Show() As Integer
            SelectedItems.Choose(InitialFileName)
            Return -1
        End Function
    End Class

    Public Class FileDialogSelectedItems
        Inherits OfficeCollection(Of String)

        Friend Sub Choose(path As String)
            Items.Clear()
            If path <> "" Then Items.Add(path)
        End Sub
    End Class

    Public Class FileDialogFilters
        Inherits OfficeCollection(Of FileDialogFilter)

        Public Function Add(Description As Object, Extensions As Object, Optional Position As Object = Nothing) As FileDialogFilter
            Dim f As New FileDialogFilter(CStr(Description))
            If Position Is Nothing Then Items.Add(f) Else Items.Insert(CInt(Position) - 1, f)
            Return f
        End Function
    End Class

    Public Class FileDialogFilter
        Public Sub New(description As String)
            Me.Description = description
        End Sub

        Public ReadOnly Property Description As String
    End Class

End Namespace
