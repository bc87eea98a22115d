' Maps the Enabled property of six Office subject types to script access: command bars, command
' bar buttons, combo boxes, generic controls, popups and permission objects. The resolver is
' exported through MEF. InitializeMetadata adds one action per subject type, and SubjectTypeIds
' lists the same six ids joined by commas. Each action's CanHandle accepts only its own type id,
' taken from the previous step's result. Each Execute follows the same two-way pattern. A set
' strips quotes from the boolean value, assigns Enabled late-bound and passes the subject through.
' A get reads Enabled and wraps it as a boolean result. All six Execute bodies are identical, so a
' change to one usually belongs in all of them.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 指示某对象或控件是否已禁用或无效
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnabledResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Six actions are added, one per subject type; the resolver can serve only the types that have
    ''' an action registered here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim __action_commandbar_enabled As New action_commandbar_enabled(0)
        _actions.Add(__action_commandbar_enabled)
        Dim __action_commandbarbutton_enabled As New action_commandbarbutton_enabled(0)
        _actions.Add(__action_commandbarbutton_enabled)
        Dim __action_commandbarcombobox_enabled As New action_commandbarcombobox_enabled(0)
        _actions.Add(__action_commandbarcombobox_enabled)
        Dim __action_commandbarcontrol_enabled As New action_commandbarcontrol_enabled(0)
        _actions.Add(__action_commandbarcontrol_enabled)
        Dim __action_commandbarpopup_enabled As New action_commandbarpopup_enabled(0)
        _actions.Add(__action_commandbarpopup_enabled)
        Dim __action_permission_enabled As New action_permission_enabled(0)
        ' The permission action is added last; because each CanHandle tests a different type id,
        ' the order of these Add calls does not decide which action handles a given subject.
        _actions.Add(__action_permission_enabled)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Enabled"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list whose six ids match the subject types of the six actions;
            ' adding a subject type means extending both this list and InitializeMetadata.
            Return OfficeCommandBarType.Id + "," + OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Every action reports the boolean type as its result, so the resolver needs only one
            ' result type id.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.enabled"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enabled"
        End Get
    End Property

    ''' <summary>
    ''' Handles Enabled when the previous step produced a command bar.
    ''' </summary>
    Public Class action_commandbar_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result decides; the other arguments are not read.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal is converted to a String with any enclosing double quotes removed
                ' before it is assigned.
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                ' Late-bound assignment on an Object: the property is found when the code runs,
                ' and the String is passed as is, so any conversion to the property's type happens
                ' in that call.
                __ctrl.Enabled = arg_value

                ' A set evaluates to the subject itself, so a chained access keeps working on the
                ' same command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                ' A get returns the property value wrapped as a boolean result, and the accessor
                ' is then marked resolved.
                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the command bar action, but accepts only command bar button subjects.
    ''' </summary>
    Public Class action_commandbarbutton_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                ' The value comes from the dequoted string and is assigned late-bound, as in the
                ' other actions.
                __ctrl.Enabled = arg_value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts only combo box subjects; its Execute matches the others line for line.
    ''' </summary>
    Public Class action_commandbarcombobox_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                __ctrl.Enabled = arg_value

                ' Returning the previous result keeps the combo box as the subject of any further
                ' access.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts subjects typed as a generic command bar control; subjects typed as button, combo box
    ''' or popup go to their own actions, because the type ids are compared exactly.
    ''' </summary>
    Public Class action_commandbarcontrol_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                __ctrl.Enabled = arg_value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                ' The read value is wrapped as a boolean result without further checks.
                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts only popup subjects.
    ''' </summary>
    Public Class action_commandbarpopup_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                __ctrl.Enabled = arg_value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts only permission subjects, which makes this resolver cover permission objects as well
    ''' as command bar items.
    ''' </summary>
    Public Class action_permission_enabled : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                ' Assigns the dequoted string late-bound to the permission object's Enabled
                ' property.
                __ctrl.Enabled = arg_value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get enabled value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Enabled

                ' A get wraps the permission object's Enabled value as a boolean result.
                accessor.result = BooleanType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
