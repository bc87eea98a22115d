Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ExecuteResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbarbutton_execute
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the command bar button id.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' obj is an Object, so Execute is bound at run time; whatever it returns is discarded.
            obj.Execute()
            ' The result is empty, so nothing from the button flows to the next step.
            accessor.result = EmptyType.Result()
            ' resolved is set only after the call returns, so an exception leaves the step
            ' unresolved.
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            ' Subject is the button type and result is EmptyType, the same result id every action
            ' in this class uses.
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub
    End Class

    Public Class action_commandbarcombobox_execute
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Combo box subjects only; the check is an exact string comparison on the type id.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' Same late-bound call as for buttons; combo box specifics are not consulted.
            obj.Execute()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, EmptyType.Id)
        End Sub
    End Class

    Public Class action_commandbarcontrol_execute
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Generic control subjects; a button or combo box result carries its own id and so is
            ' handled by its own action, not this one.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' Late-bound Execute on the control; a control without that member throws here.
            obj.Execute()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, EmptyType.Id)
        End Sub
    End Class

    Public Class action_commandbarpopup_execute
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Popup subjects only.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' The popup's Execute is called the same way; its return value, if any, is ignored.
            obj.Execute()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, EmptyType.Id)
        End Sub
    End Class

    Public Class action_filedialog_execute
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' File dialog subjects only, the one non-command-bar type this resolver handles.
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' For a file dialog, whatever Execute returns is dropped here, and the step still
            ' yields an empty result.
            obj.Execute()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, EmptyType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_commandbarbutton_execute
        ' Each action is created with 0 as its attributes value and added to _actions; the five
        ' registrations follow the order of SubjectTypeIds.
        action = New action_commandbarbutton_execute(0)
        _actions.Add(action)

        Dim action1 As action_commandbarcombobox_execute
        action1 = New action_commandbarcombobox_execute(0)
        _actions.Add(action1)

        Dim action2 As action_commandbarcontrol_execute
        action2 = New action_commandbarcontrol_execute(0)
        _actions.Add(action2)

        Dim action3 As action_commandbarpopup_execute
        action3 = New action_commandbarpopup_execute(0)
        _actions.Add(action3)

        Dim action4 As action_filedialog_execute
        action4 = New action_filedialog_execute(0)
        _actions.Add(action4)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Execute"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are joined with commas, one per registered action, so adding or removing
            ' an action means keeping this list aligned with InitializeMetadata.
            Return OfficeCommandBarButtonType.Id + "," +
                OfficeCommandBarComboBoxType.Id + "," +
                OfficeCommandBarControlType.Id + "," +
                OfficeCommandBarPopupType.Id + "," +
                OfficeFileDialogType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single result id serves all five actions, since each returns EmptyType.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Shared identifier, also returned by TypeId.
            Return "office.execute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "execute"

End Class
