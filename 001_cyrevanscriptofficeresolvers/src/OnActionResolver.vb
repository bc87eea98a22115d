' Exposes an OnAction property to scripts for four kinds of Office command bar element, and lets a
' script both read and assign it. The resolver registers one nested action per subject type. Each
' action's CanHandle picks the call by comparing the previous step's result TypeId with its own
' type id. Execute then reads or writes OnAction on the object held in accessor.prev.result.Obj
' and records the outcome on the accessor. The four actions share the same body and differ only in
' name and type id, so a change to one normally belongs in all four.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract can pick it up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OnActionResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Fills the inherited _actions list with one action per subject type. These four match one to
    ''' one the ids joined in SubjectTypeIds, so adding a supported type means updating both places.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_onaction As New action_commandbarbutton_onaction(ResolverActionAttributes.None)
        _actions.Add(action_commandbarbutton_onaction)
        Dim action_commandbarcombobox_onaction As New action_commandbarcombobox_onaction(ResolverActionAttributes.None)
        _actions.Add(action_commandbarcombobox_onaction)
        Dim action_commandbarcontrol_onaction As New action_commandbarcontrol_onaction(ResolverActionAttributes.None)
        _actions.Add(action_commandbarcontrol_onaction)
        Dim action_commandbarpopup_onaction As New action_commandbarpopup_onaction(ResolverActionAttributes.None)
        _actions.Add(action_commandbarpopup_onaction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OnAction"
        End Get
    End Property

    ''' <summary>
    ''' Returns a single comma-separated string rather than a collection: the four type ids, in
    ''' registration order, with no spaces between them.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reading yields a string, so StringType is the only result type declared, even though an
    ''' assignment hands back the control instead.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the resolver's id can be referenced without an instance; TypeId below returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.onaction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "onaction"
        End Get
    End Property

#Region "Actions"
#Region "action_commandbarbutton_onaction"
    ''' <summary>
    ''' Handles OnAction when the preceding element is a command bar button.
    ''' </summary>
    Public Class action_commandbarbutton_onaction
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers under the name commandbarbutton, with the button type as subject and
            ' string as result, matching what the resolver declares.
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matches on exact equality of type id, so an element carrying any other type id is not
        ''' handled by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            ' Assignment path: the script's value is stored, and the result stays the control
            ' itself, so the expression goes on referring to the same element rather than to the
            ' new string.
            If accessor.isSettingValue Then
                ' The raw StrVal is passed through ScriptUtils.UndoubleQuotes first, so the
                ' control receives that function's output, not the literal script text.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.OnAction = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the current OnAction value is converted with CStr and wrapped as a
                ' string result.
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.OnAction
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            ' Execute stores the result on the accessor and also returns it, so callers may use
            ' either.
            Return accessor.result
        End Function
    End Class
#End Region
#Region "action_commandbarcombobox_onaction"
    ''' <summary>
    ''' Same logic as the button action, keyed to the combo box type id.
    ''' </summary>
    Public Class action_commandbarcombobox_onaction
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.OnAction = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.OnAction
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
#Region "action_commandbarcontrol_onaction"
    ''' <summary>
    ''' Same logic for the general command bar control type id. Because matching is exact, CanHandle
    ''' returns False for a result carrying the button or combo box id.
    ''' </summary>
    Public Class action_commandbarcontrol_onaction
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeCommandBarControlType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.OnAction = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.OnAction
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
#Region "action_commandbarpopup_onaction"
    ''' <summary>
    ''' Same logic, keyed to the popup type id.
    ''' </summary>
    Public Class action_commandbarpopup_onaction
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.OnAction = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim o = obj.OnAction
                accessor.result = StringType.Result(CStr(o))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
#End Region

End Class
