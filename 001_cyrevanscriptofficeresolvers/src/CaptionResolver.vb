' Exposes a "Caption" member on four kinds of Office command bar object: button, combo box,
' control and popup. Each kind is handled by its own nested action, and all four have the same
' body. InitializeMetadata registers all four actions. Each action's CanHandle accepts only its
' own subject type id, so a previous result picks the matching action as long as the four ids
' differ. Execute either writes a caption taken from StrVal and returns the subject, or reads
' Caption and returns it as a StringType result. SubjectTypeIds lists the four ids in the same
' order as registration.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class CaptionResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Actions are added in the order button, combo box, control, popup. Each tests a different
    ''' type id, so the order does not decide which action takes a given subject, provided the ids
    ''' are distinct.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbarbutton_caption(ResolverActionAttributes.None)
        _actions.Add(action1)

        Dim action2 As New action_commandbarcombobox_caption(ResolverActionAttributes.None)
        _actions.Add(action2)

        Dim action3 As New action_commandbarcontrol_caption(ResolverActionAttributes.None)
        _actions.Add(action3)

        Dim action4 As New action_commandbarpopup_caption(ResolverActionAttributes.None)
        _actions.Add(action4)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Caption"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The four ids are joined with commas and no spaces. For example, ids a, b, c and d
            ' give "a,b,c,d". Adding a fifth action means adding its id here as well.
            Return OfficeCommandBarButtonType.Id & "," _
                & OfficeCommandBarComboBoxType.Id & "," _
                & OfficeCommandBarControlType.Id & "," _
                & OfficeCommandBarPopupType.Id

        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A single result id is enough because every action here produces a StringType result,
            ' whichever control type it started from.
            Return StringType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.caption"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get

    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "caption"
        End Get
    End Property

    Public Class action_commandbarbutton_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", _
                        attributes, _
                        OfficeCommandBarButtonType.Id, _
                        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the previous result only when its TypeId is the command bar button id.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Setter path for buttons: the assigned value is read through StrVal, passed
                ' through ScriptUtils.UndoubleQuotes and stored in Caption. The button itself
                ' becomes the result, so further chained access stays on the control.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                With accessor.prev.result.Obj
                    .Caption = v
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Caption
                    ' The caption is converted with CStr so that StringType.Result always receives
                    ' a String, even when the property comes back typed as Object.
                    accessor.result = StringType.Result(CStr(v))
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarcombobox_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", _
                        attributes, _
                        OfficeCommandBarComboBoxType.Id, _
                        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result typed as a command bar combo box.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Combo box assignment follows the same steps as the button action: StrVal, then
                ' UndoubleQuotes, then Caption. The subject is returned afterwards rather than the
                ' new caption.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                With accessor.prev.result.Obj
                    .Caption = v
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Caption
                    ' Reading a combo box caption wraps the CStr-converted value in a StringType
                    ' result.
                    accessor.result = StringType.Result(CStr(v))
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarcontrol_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", _
                        attributes, _
                        OfficeCommandBarControlType.Id, _
                        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the generic command bar control type id, not the button, combo box or
            ' popup ids.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Control assignment stores the unquoted StrVal into Caption and hands back the
                ' control, which keeps any following member in the chain on the same object.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                With accessor.prev.result.Obj
                    .Caption = v
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Caption
                    ' The control's caption is read and converted with CStr before being wrapped,
                    ' exactly as in the other three actions.
                    accessor.result = StringType.Result(CStr(v))
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_commandbarpopup_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", _
                        attributes, _
                        OfficeCommandBarPopupType.Id, _
                        StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result typed as a command bar popup.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Popup assignment writes the processed StrVal into Caption. Returning prev.result
                ' keeps the popup as the chain's current value.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                With accessor.prev.result.Obj
                    .Caption = v
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Caption
                    ' The popup's caption is converted with CStr and returned as a StringType
                    ' result.
                    accessor.result = StringType.Result(CStr(v))
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class

End Class
