' Stand-in for Office (no Office, no COM on these machines): the command bars that Excel hands
' out, with their controls. Nothing is drawn; bars and controls are kept as plain state.
Namespace Excel

    Public Class CommandBars
        Inherits OfficeCollection(Of CommandBar)

        Public Sub New(application As Object, ParamArray barNames As String())
            MyBase.New(Function(b) b.Name)
            Me.Application = application
            For Each n In barNames
                Items.Add(New CommandBar(n))
            Next
        End Sub

        Public ReadOnly Property Application As Object

        ' Excel's creator code, "XCEL".
        Public ReadOnly Property Creator As Integer = 1480803660

        Public Function Add(Optional Name As Object = Nothing, Optional Position As Object = Nothing,
                            Optional MenuBar As Object = Nothing, Optional Temporary As Object = Nothing) As CommandBar
            Dim bar As New CommandBar(If(Name Is Nothing, "Custom " & (Items.Count + 1), CStr(Name)))
            Items.Add(bar)
            Return bar
        End Function

        ''' <summary>The first control of any bar with that type and id (Nothing when none).</summary>
        Public Function FindControl(Optional Type As Object = Nothing, Optional Id As Object = Nothing,
                                    Optional Tag As Object = Nothing, Optional Visible As Object = Nothing) As CommandBarControl
            For Each bar In Items
                For Each c In bar.Controls.All
                    If (Type Is Nothing OrElse c.Type = CInt(Type)) AndAlso (Id Is Nothing OrElse c.Id = CInt(Id)) Then Return c
                Next
            Next
            Return Nothing
        End Function
    End Class

    Public Class CommandBar
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property Name As String
        Public Property Visible As Boolean
        Public ReadOnly Property Controls As New CommandBarControls()
    End Class

    Public Class CommandBarControls
        Inherits OfficeCollection(Of CommandBarControl)

        Friend ReadOnly Property All As List(Of CommandBarControl)
            Get
                Return Items
            End Get
        End Property

        ''' <summary>A new control; one without an id is a custom control, id 1.</summary>
        Public Function Add(Optional Type As Object = Nothing, Optional Id As Object = Nothing, Optional Parameter As Object = Nothing,
                            Optional Before As Object = Nothing, Optional Temporary As Object = Nothing) As CommandBarControl
            Dim c As New CommandBarControl(If(Type Is Nothing, 1, CInt(Type)), If(Id Is Nothing, 1, CInt(Id)), "")
            If Before Is Nothing Then Items.Add(c) Else Items.Insert(CInt(Before) - 1, c)
            Return c
        End Function
    End Class

    Public Class CommandBarControl
        Public Sub New(type As Integer, id As Integer, caption As String)
            Me.Type = type
            Me.Id = id
            Me.Caption = caption
        End Sub

        Public ReadOnly Property Type As Integer
        Public ReadOnly Property Id As Integer
        Public Property Caption As String
    End Class

End Namespace
