' Exposes Priority for four command bar control kinds and for shared workspace tasks, and is
' exported through MEF as an IElementResolver. InitializeMetadata puts five actions into the
' inherited _actions list, one per subject type id. Each CanHandle tests the previous step's
' result type id, and Execute reads or writes Priority on the wrapped object. The four command bar
' actions share one shape and exchange IntegerType values. The shared workspace task action uses
' OfficeMsoSharedWorkspaceTaskPriorityType and takes its new value from AnyVal.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PriorityResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Five registrations, each with 0 as the attributes argument; their order here is the order
    ''' they sit in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_priority as New action_commandbarbutton_priority(0)
        _actions.Add(action_commandbarbutton_priority)

        Dim action_commandbarcombobox_priority as New action_commandbarcombobox_priority(0)
        _actions.Add(action_commandbarcombobox_priority)

        Dim action_commandbarcontrol_priority as New action_commandbarcontrol_priority(0)
        _actions.Add(action_commandbarcontrol_priority)

        Dim action_commandbarpopup_priority as New action_commandbarpopup_priority(0)
        _actions.Add(action_commandbarpopup_priority)

        Dim action_sharedworkspacetask_priority as New action_sharedworkspacetask_priority(0)
        _actions.Add(action_sharedworkspacetask_priority)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Priority"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Five subject ids joined by commas, in the same order as the registrations above.
            Return OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeSharedWorkspaceTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Two result ids cover all five actions: IntegerType for the four command bar kinds,
            ' and the task priority type for shared workspace tasks.
            Return IntegerType.Id + "," + OfficeMsoSharedWorkspaceTaskPriorityType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.priority"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PriorityResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "priority"
        End Get
    End Property

    Public Class action_commandbarbutton_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes,OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only a command bar button; a generic control, combo box or popup has its own
            ' action below, keyed on its own type id.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In set mode IntegerVal is passed through ScriptUtils.UndoubleQuotes and assigned to
            ' Priority; the button, not the number, becomes the result, so a chain continues on
            ' the same control.
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .Priority = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' In get mode Priority is wrapped as IntegerType; for example, a button priority
                ' of 1 resolves to an IntegerType value of 1.
                With accessor.prev.result.Obj
                    Dim cur_value = .Priority
                    accessor.result = IntegerType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcombobox_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes,OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Combo box counterpart of the button action, matching only
            ' OfficeCommandBarComboBoxType.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same flow as the button action: IntegerVal through UndoubleQuotes in set mode with the
        ''' combo box kept as the result, and an IntegerType result in get mode.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .Priority = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim cur_value = .Priority
                    accessor.result = IntegerType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrol_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes,OfficeCommandBarControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches the exact OfficeCommandBarControlType id only, so a button, combo box or
            ' popup result carrying its own id is handled by its own action instead.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same set and get flow as the button action, with the generic control kept as the result
        ''' after a set.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .Priority = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim cur_value = .Priority
                    accessor.result = IntegerType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarpopup_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes,OfficeCommandBarPopupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only a popup result from the previous step.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same set and get flow as the button action, with the popup kept as the result after a
        ''' set.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .Priority = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim cur_value = .Priority
                    accessor.result = IntegerType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacetask_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes,OfficeSharedWorkspaceTaskType.Id, OfficeMsoSharedWorkspaceTaskPriorityType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches shared workspace tasks, the one subject here whose priority is not an
            ' IntegerType.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Set mode reads AnyVal rather than IntegerVal, passes it through
            ' ScriptUtils.UndoubleQuotes and assigns it to Priority; the task stays the result.
            If accessor.isSettingValue Then
                Dim setting_value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                With accessor.prev.result.Obj
                    .Priority = setting_value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Get mode wraps Priority with OfficeMsoSharedWorkspaceTaskPriorityType.Result,
                ' matching the second id in ResultTypeIds.
                With accessor.prev.result.Obj
                    Dim cur_value = .Priority
                    accessor.result = OfficeMsoSharedWorkspaceTaskPriorityType.Result(cur_value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

End Class
