' Provides a SetFocus script element for four Office command bar subject types: button, combo box,
' control and popup. InitializeMetadata registers one action per type, and none of them declares
' parameters. Each action claims an accessor only when the previous element's result carries its
' own type id. All four Execute bodies are identical: they call SetFocus on the previous result's
' object, store an empty result on the accessor and flag it resolved. SubjectTypeIds lists the
' same four ids, so supporting another subject type means adding an action class, registering it
' here and extending that list.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class SetFocusResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Actions are registered in the order button, combo box, control, popup, and no parameters
        ' are added because SetFocus is called without arguments.
        Dim buttonAction As New action_commandbarbutton_setfocus(0)
        MyBase._actions.Add(buttonAction)
        Dim comboBoxAction As New action_commandbarcombobox_setfocus(0)
        MyBase._actions.Add(comboBoxAction)
        Dim controlAction As New action_commandbarcontrol_setfocus(0)
        MyBase._actions.Add(controlAction)
        Dim popupAction As New action_commandbarpopup_setfocus(0)
        MyBase._actions.Add(popupAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetFocus"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the four type ids with commas in the same order the actions are registered;
            ' for ids a, b, c and d this yields "a,b,c,d".
            Return OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.setfocus"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setfocus"
        End Get
    End Property

    ''' <summary>
    ''' The two type ids passed to the base constructor match the button id reported in
    ''' SubjectTypeIds and the empty id reported in ResultTypeIds.
    ''' </summary>
    Public Class action_commandbarbutton_setfocus
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Tests for one exact type id, so a result of any of the other three command bar types
        ''' falls through to its own action instead.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads the object from the previous result, focuses it, then records an empty result and
        ''' sets resolved so the accessor counts as handled.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.SetFocus()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same shape as the button action, keyed on the combo box type id for both the constructor and
    ''' the CanHandle check.
    ''' </summary>
    Public Class action_commandbarcombobox_setfocus
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The body matches the button action's Execute, so a change to how focus results are
        ''' recorded has to be repeated in all four actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.SetFocus()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Keyed on the generic command bar control type id. Because CanHandle compares ids exactly, a
    ''' result typed as button, combo box or popup is not matched here.
    ''' </summary>
    Public Class action_commandbarcontrol_setfocus
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.SetFocus()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Keyed on the popup type id, completing the four entries that SubjectTypeIds lists.
    ''' </summary>
    Public Class action_commandbarpopup_setfocus
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.SetFocus()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
