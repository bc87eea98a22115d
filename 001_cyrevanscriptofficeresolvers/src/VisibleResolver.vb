' Provides a Visible element that reads or writes the Visible member of seven kinds of objects:
' bullet formats, command bars, their buttons, combo boxes, controls and popups, and custom task
' panes. Each of the seven nested actions follows one pattern. CanHandle matches the previous
' result's type id, and Execute either assigns a value and returns the same object, or reads
' Visible and wraps it. The bullet-format action uses OfficeMsoTriStateType and takes the value
' through AnyVal, while the other six use BooleanType and BooleanVal. InitializeMetadata registers
' all seven in _actions, and SubjectTypeIds lists the same seven subject type ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script

<ExportAttribute(GetType(IElementResolver))> _
Public Class VisibleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The bullet-format action is the only one here whose declared result type is
    ''' OfficeMsoTriStateType rather than BooleanType.
    ''' </summary>
    Public Class action_bulletformat2_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeMsoTriStateType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Matching uses equality on the previous result's type id alone; scope and context
            ' play no part.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' Unlike the other six actions, this one reads the value through AnyVal, then
                ' unquotes it into a String before assigning Visible.
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                accessor.prev.result.Obj.Visible = undoubleQutoed
                ' A write returns the bullet-format object itself, so later steps keep its type
                ' id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                ' A read wraps the current Visible value as an OfficeMsoTriStateType result,
                ' matching the result type given to the constructor.
                accessor.result = OfficeMsoTriStateType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Command-bar action, declared with BooleanType as its result type, like the five actions
    ''' after it.
    ''' </summary>
    Public Class action_commandbar_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Type ids are compared for equality, with no notion of subtypes. A command-bar button
            ' therefore does not match here, and its own action must handle it.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' BooleanVal is taken from the value and passed through UndoubleQuotes, and the
                ' resulting String is what the wrapped object's Visible receives.
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Visible = undoubleQutoed
                ' Returning the previous result after a write lets a script keep working on the
                ' same command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                ' A read wraps the Visible value as a BooleanType result.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Command-bar-button action; its logic is identical to the command-bar action, and only the
    ''' subject type id differs.
    ''' </summary>
    Public Class action_commandbarbutton_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' A result typed as a button matches here and not the general command-bar-control
            ' action, because the ids are compared exactly.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' Same unquote-then-assign path as the other Boolean actions; the button object is
                ' returned as the result.
                accessor.prev.result.Obj.Visible = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Combo-box action with the same Boolean read and write pattern.
    ''' </summary>
    Public Class action_commandbarcombobox_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only the OfficeCommandBarComboBoxType id matches; other command-bar control kinds go
            ' to their own actions.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Visible = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles results typed as the general command-bar control, which is a separate id from the
    ''' button, combo box and popup ids.
    ''' </summary>
    Public Class action_commandbarcontrol_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Exact equality means this action never picks up the button, combo-box or popup
            ' results, even though those are controls too.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Visible = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Popup action with the same Boolean read and write pattern as the other command-bar actions.
    ''' </summary>
    Public Class action_commandbarpopup_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' The unquoted String from BooleanVal is assigned to the popup's Visible, and the
                ' popup is returned so the chain can continue on it.
                accessor.prev.result.Obj.Visible = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Custom-task-pane action, the last of the seven; it uses the same Boolean pattern.
    ''' </summary>
    Public Class action_customtaskpane_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim undoubleQutoed As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' The write goes to the task pane object held by the previous result, which then
                ' becomes this accessor's result unchanged.
                accessor.prev.result.Obj.Visible = undoubleQutoed
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim val = accessor.prev.result.Obj.Visible
                ' A read reports the pane's Visible value as a BooleanType result.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Visible"
        End Get
    End Property

    ''' <summary>
    ''' Seven comma-joined ids, one for each action and in the order InitializeMetadata registers
    ''' them; a new action needs its id added here as well.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeBulletFormat2Type.Id + "," + _
                   OfficeCommandBarType.Id + "," + _
                   OfficeCommandBarButtonType.Id + "," + _
                   OfficeCommandBarComboBoxType.Id + "," + _
                   OfficeCommandBarControlType.Id + "," + _
                   OfficeCommandBarPopupType.Id + "," + _
                   OfficeCustomTaskPaneType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only two result types appear, because six of the seven actions share BooleanType.
            Return OfficeMsoTriStateType.Id + "," + _
                   BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Id with this resolver's key, which TypeId returns for the instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.visible"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "visible"
        End Get
    End Property

    ''' <summary>
    ''' Each action is created without attributes and added once; their distinct subject type ids
    ''' mean that the order in _actions does not decide which action handles an accessor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_bulletformat2_visible = New action_bulletformat2_visible(ResolverActionAttributes.None)
        _actions.Add(action_bulletformat2_visible)

        Dim action_commandbar_visible = New action_commandbar_visible(ResolverActionAttributes.None)
        _actions.Add(action_commandbar_visible)

        Dim action_commandbarbutton_visible = New action_commandbarbutton_visible(ResolverActionAttributes.None)
        _actions.Add(action_commandbarbutton_visible)

        Dim action_commandbarcombobox_visible = New action_commandbarcombobox_visible(ResolverActionAttributes.None)
        _actions.Add(action_commandbarcombobox_visible)

        Dim action_commandbarcontrol_visible = New action_commandbarcontrol_visible(ResolverActionAttributes.None)
        _actions.Add(action_commandbarcontrol_visible)

        Dim action_commandbarpopup_visible = New action_commandbarpopup_visible(ResolverActionAttributes.None)
        _actions.Add(action_commandbarpopup_visible)

        Dim action_customtaskpane_visible = New action_customtaskpane_visible(ResolverActionAttributes.None)
        _actions.Add(action_customtaskpane_visible)

    End Sub

End Class
