' Exposes the parameterless Reset call on five command bar types to the script engine as one
' MEF-exported IElementResolver. InitializeMetadata registers one nested action per type: command
' bar, button, combo box, control and popup. SubjectTypeIds advertises all five Ids as a
' comma-separated list. Each action's CanHandle accepts a step only when the previous result
' carries its own type Id, and its Execute calls Reset on that object and resolves the step to an
' empty value. The five action classes differ only in the type Id they are constructed with and
' check.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ResetResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        '-------------------------------------------------
        '现在以_actions中添加所有的属性支持
        Dim a0 As New action_commandbar_reset(0)
        _actions.Add(a0)

        ' Each action is built with a zero attributes value and registered in a fixed order:
        ' command bar, button, combo box, control, popup.
        Dim a1 As New action_commandbarbutton_reset(0)
        _actions.Add(a1)

        Dim a2 As New action_commandbarcombobox_reset(0)
        _actions.Add(a2)

        Dim a3 As New action_commandbarcontrol_reset(0)
        _actions.Add(a3)

        Dim a4 As New action_commandbarpopup_reset(0)
        _actions.Add(a4)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "Reset"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Concatenation yields the five Ids joined by commas with no spaces, in the same order
            ' the actions are registered. Adding a subject type means extending both this string
            ' and InitializeMetadata.
            Return OfficeCommandBarType.Id + "," + OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Shared by all five actions, whose constructors also pass EmptyType.Id as their
            ' result type.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.reset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "reset"
        End Get
    End Property

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_commandbar_reset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives a lowercase subject name, the attributes value, then
            ' the subject and result type Ids; the same pattern repeats in the other four actions.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Compares the previous result's exact type Id against OfficeCommandBarType.Id only;
            ' each sibling action compares against its own Id in the same way.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Reset takes no arguments and nothing it returns is inspected. The step resolves to
            ' EmptyType.Result, so later steps do not receive the command bar.
            subject.Reset()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_commandbarbutton_reset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Same exact-Id test as the other actions, here against the command bar button type.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Identical to the command bar case: Reset is called on the object carried by the
            ' previous result, and an empty result is returned.
            subject.Reset()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_commandbarcombobox_reset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the combo box type Id.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Calls Reset on the combo box and ends the step with an empty result and resolved set
            ' to true.
            subject.Reset()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_commandbarcontrol_reset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the command bar control type Id.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Same reset-and-empty-result sequence as the other four actions.
            subject.Reset()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_commandbarpopup_reset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the popup type Id.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Calls Reset on the popup and, like every action in this resolver, yields
            ' EmptyType.Result, consistent with ResultTypeIds.
            subject.Reset()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
