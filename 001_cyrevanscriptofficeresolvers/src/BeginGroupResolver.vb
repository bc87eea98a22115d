' Exposes the BeginGroup flag of four kinds of command bar control to scripts. It reads the flag
' as a Boolean result, or writes it when an assignment is being resolved. InitializeMetadata
' registers one nested action per subject type. Each action's CanHandle accepts only a previous
' result whose TypeId equals its own subject id, so an object is matched by at most one of the
' four. Execute then works on the object held by the previous step through late binding, so the
' BeginGroup member is found at runtime, not against a compiled interface.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BeginGroupResolver

	Inherits AbstractOfficeResolver

	''' <summary>
	''' Every action added here needs a matching id in SubjectTypeIds, so supporting another control
	''' kind means adding both an action and its id.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim action_commandbarbutton_begingroup As New action_commandbarbutton_begingroup(0)
		Me._actions.Add(action_commandbarbutton_begingroup)

		Dim action_commandbarcombobox_begingroup As New action_commandbarcombobox_begingroup(0)
		Me._actions.Add(action_commandbarcombobox_begingroup)

		Dim action_commandbarcontrol_begingroup As New action_commandbarcontrol_begingroup(0)
		Me._actions.Add(action_commandbarcontrol_begingroup)

		Dim action_commandbarpopup_begingroup As New action_commandbarpopup_begingroup(0)
		Me._actions.Add(action_commandbarpopup_begingroup)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "BeginGroup"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Joins the four subject ids with commas, in the same order the actions are
			' registered, so the string has three separators and none at either end.
			Return (OfficeCommandBarButtonType.Id + ("," + (OfficeCommandBarComboBoxType.Id + ("," + (OfficeCommandBarControlType.Id + ("," + OfficeCommandBarPopupType.Id))))))
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	''' <summary>
	''' Shared so the id can be read without an instance; TypeId below returns the same value for an
	''' instance.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.begingroup"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "begingroup"
		End Get
	End Property



	''' <summary>
	''' Chosen when the previous step produced a command bar button; the three sibling classes
	''' differ only in the subject id they check and pass to the base constructor.
	''' </summary>
	Public Class action_commandbarbutton_begingroup
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' The subject and result ids given here must agree with the outer resolver's
			' SubjectTypeIds and ResultTypeIds.
			MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			' An exact string comparison on the type id, so an object reported under another
			' control id is left to the sibling action for that id.
			If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			' On assignment the action writes the flag and returns the subject; otherwise it reads
			' the flag and returns it wrapped as a Boolean result.
			If accessor.isSettingValue Then


				' The script value is taken in its Boolean form with surrounding double quotes
				' stripped, and stays a string; the late-bound assignment below leaves any
				' conversion to the runtime binder.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result As Object = accessor.prev.result.Obj
				result.BeginGroup = value
				' The expression's value becomes the subject object itself, not the flag that was
				' assigned.
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else

				Dim result1 As Object = accessor.prev.result.Obj
				' A late-bound read, so an object without a BeginGroup member raises a runtime
				' member error instead of yielding a default.
				Dim value As Object = result1.BeginGroup
				' Wrapping under BooleanType gives later steps the result id this resolver
				' declares.
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class



	''' <summary>
	''' Same read and write logic as the button action, selected only for the combo box id.
	''' </summary>
	Public Class action_commandbarcombobox_begingroup
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then


				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result As Object = accessor.prev.result.Obj
				result.BeginGroup = value
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else

				Dim result1 As Object = accessor.prev.result.Obj
				Dim value As Object = result1.BeginGroup
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class



	''' <summary>
	''' Matches objects carrying the plain command bar control id; buttons, combo boxes and popups
	''' reported under their own ids go to their own actions.
	''' </summary>
	Public Class action_commandbarcontrol_begingroup
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then


				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result As Object = accessor.prev.result.Obj
				result.BeginGroup = value
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else

				Dim result1 As Object = accessor.prev.result.Obj
				Dim value As Object = result1.BeginGroup
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class



	''' <summary>
	''' Same logic again, selected only for the popup id.
	''' </summary>
	Public Class action_commandbarpopup_begingroup
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then


				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result As Object = accessor.prev.result.Obj
				result.BeginGroup = value
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else

				Dim result1 As Object = accessor.prev.result.Obj
				Dim value As Object = result1.BeginGroup
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function

	End Class


End Class
