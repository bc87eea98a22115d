' Reads IsPriorityDropped from command bar values and returns it as a Boolean script result. Four
' nested actions share identical Execute logic and differ only in the type id they accept: button,
' combo box, control and popup. InitializeMetadata registers all four in that order.
' SubjectTypeIds lists the same four ids joined by commas. To support another command bar kind,
' add an action, register it and extend that list together.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF exports the resolver as IElementResolver. The four actions live inside it and are not
''' exported separately.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class IsPriorityDroppedResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbarbutton_isprioritydropped
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Each action compares against its own id. For example, a previous result typed
            ' OfficeCommandBarPopupType.Id is claimed by action_commandbarpopup_isprioritydropped,
            ' whose check against that id returns True.
            If (accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Execute trusts CanHandle's match and reads IsPriorityDropped without checking the
            ' type again. accessor.prev.result must be set before this runs.
            Dim prop = obj.IsPriorityDropped
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_commandbarcombobox_isprioritydropped
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' This read is the same as the button action's; only the accepted type id differs.
            Dim prop = obj.IsPriorityDropped
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_commandbarcontrol_isprioritydropped
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarControlType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The read is identical in all four actions, so a change to how the value is wrapped
            ' or flagged must be made in every Execute method.
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsPriorityDropped
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_commandbarpopup_isprioritydropped
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsPriorityDropped
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Each instance receives Nothing for its attributes. They are added in the order button,
        ' combo box, control, popup.
        Dim action As New action_commandbarbutton_isprioritydropped(Nothing)
        _actions.Add(action)
        Dim action1 As New action_commandbarcombobox_isprioritydropped(Nothing)
        _actions.Add(action1)
        Dim action2 As New action_commandbarcontrol_isprioritydropped(Nothing)
        _actions.Add(action2)
        Dim action3 As New action_commandbarpopup_isprioritydropped(Nothing)
        _actions.Add(action3)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsPriorityDropped"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Builds the string on every read: the four ids joined by single commas with no
            ' spaces, in the same order the actions are registered. It must stay in step with
            ' InitializeMetadata.
            Return OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All four actions produce the Boolean type id, so a single id covers them.
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.isprioritydropped"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so an instance lookup and a static lookup give the same
            ' string.
            Return IsPriorityDroppedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isprioritydropped"
        End Get
    End Property
End Class
