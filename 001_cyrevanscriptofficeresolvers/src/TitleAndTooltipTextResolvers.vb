' Resolves the Title and TooltipText properties of several Office object types for the script
' engine, with one nested action per source type. For each access step, the engine calls CanHandle
' with the previous step's result, whose TypeId selects the action. Execute then either reads the
' property into a StringType result or, when the accessor is assigning a value, writes the string
' into the property. On a write, the previous step's result is handed back, so the chain keeps
' pointing at the owning object rather than at the string. The CustomTaskPane title action reads
' in both cases.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF discovers both classes in this file through the exported IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TitleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds one action per supported subject type, and each action's CanHandle tests a different
    ''' type-id constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_customtaskpane_title(0)
        Me._actions.Add(a1)

        Dim a2 As New action_filedialog_title(0)
        Me._actions.Add(a2)

        Dim a3 As New action_sharedworkspacetask_title(0)
        Me._actions.Add(a3)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Title"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' SubjectTypeIds lists every accepted subject as one comma-joined string, for example
            ' the three title ids as "a,b,c". A new action needs its type id added here as well as
            ' in InitializeMetadata.
            Return OfficeCustomTaskPaneType.Id & "," & OfficeFileDialogType.Id & "," & OfficeSharedWorkspaceTaskType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Every title action produces a string, so a single result id covers the whole
            ' resolver.
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.title"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "title"
        End Get
    End Property


    'CustomTaskPane.Title
    Public Class action_customtaskpane_title
        Inherits ElementResolverAction
        ''' <summary>
        ''' The base constructor receives a label, the attributes, and the subject and result type
        ''' ids this action maps between.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other type is rejected, leaving the step to the other
            ' actions.
            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Has no isSettingValue branch, so an assignment through this action still reads the title
        ''' and returns it as a string.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim ctp = accessor.prev.result.Obj
            ' Obj is used without a cast, so Title is found at run time on the object the previous
            ' step holds.
            Dim t = ctp.Title

            accessor.result = StringType.Result(t)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class


    'FileDialog.Title
    Public Class action_filedialog_title
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Branches on the accessor's direction: an assignment writes the title, while a plain
        ''' access reads it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming string value goes through ScriptUtils.UndoubleQuotes before it is
                ' written into the property.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim fd = accessor.prev.result.Obj
                fd.Title = v

                ' On a write, the result stays the file dialog itself rather than the new string,
                ' so a following step can keep working on that object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim fd = accessor.prev.result.Obj
                Dim t = fd.Title

                ' On a read, the title is wrapped as a StringType result, which matches the
                ' ResultTypeIds declared above.
                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


    'SharedWorkspaceTask.Title
    Public Class action_sharedworkspacetask_title
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Behaves like the file dialog title action: it writes the title on assignment and reads
        ''' it otherwise.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim swt = accessor.prev.result.Obj
                swt.Title = v

                ' The write path passes the previous result through, so the resolved value is the
                ' workspace task rather than a string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim swt = accessor.prev.result.Obj
                Dim t = swt.Title

                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Has the same structure as TitleResolver, with four command bar control types sharing one
''' TooltipText property.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TooltipTextResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The four actions differ only in the subject type id they accept and in their local variable
    ''' names.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_commandbarbutton_tooltiptext(0)
        Me._actions.Add(a1)

        Dim a2 As New action_commandbarcombobox_tooltiptext(0)
        Me._actions.Add(a2)

        Dim a3 As New action_commandbarcontrol_tooltiptext(0)
        Me._actions.Add(a3)

        Dim a4 As New action_commandbarpopup_tooltiptext(0)
        Me._actions.Add(a4)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TooltipText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Every subject type named here has a matching action registered in
            ' InitializeMetadata, so the two lists must change together.
            Return OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.tooltiptext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "tooltiptext"
        End Get
    End Property


    'CommandBarButton.TooltipText
    Public Class action_commandbarbutton_tooltiptext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Assignment writes the tooltip and returns the button's own result, while a read returns
        ''' the tooltip wrapped as a string.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim cbb = accessor.prev.result.Obj
                ' The property is set at run time on the underlying object; if that object lacks
                ' TooltipText, the assignment throws.
                cbb.TooltipText = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim cbb = accessor.prev.result.Obj
                Dim t = cbb.TooltipText

                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


    'CommandBarComboBox.TooltipText
    Public Class action_commandbarcombobox_tooltiptext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Handles the combo box the same way as the button action, in both the write and the read
        ''' branch.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim cbcb = accessor.prev.result.Obj
                cbcb.TooltipText = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim cbcb = accessor.prev.result.Obj
                Dim t = cbcb.TooltipText

                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


    'CommandBarControl.TooltipText
    Public Class action_commandbarcontrol_tooltiptext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' This action matches only results typed as a generic command bar control; a button or
        ''' popup result goes to its own action instead.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim cbc = accessor.prev.result.Obj
                cbc.TooltipText = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim cbc = accessor.prev.result.Obj
                Dim t = cbc.TooltipText

                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


    'CommandBarPopup.TooltipText
    Public Class action_commandbarpopup_tooltiptext
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' On a popup, an assignment writes the tooltip and keeps the popup as the step result,
        ''' while a read yields the text as a string.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim cbp = accessor.prev.result.Obj
                cbp.TooltipText = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim cbp = accessor.prev.result.Obj
                Dim t = cbp.TooltipText

                accessor.result = StringType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
