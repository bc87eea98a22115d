' Lets scripts read and write the Tag element of Office command bar controls and ribbon controls.
' InitializeMetadata registers one nested action for each subject type into _actions. When an
' element is resolved, each action's CanHandle compares the type id of the previous chain step's
' result with its own subject. The chosen Execute then works on that result's underlying object
' through late binding. SubjectTypeIds lists the same five subjects the actions match, so adding a
' subject means extending both. The Export attribute lets MEF composition find the class as an
' IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class TagResolver
Inherits AbstractOfficeResolver
	''' <summary>
	''' Builds one action for each supported subject type, giving each the zero value of
	''' ResolverActionAttributes; the order of the adds is the order the actions sit in _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	  Dim action_commandbarbutton_tag As New action_commandbarbutton_tag(CType(0, ResolverActionAttributes))
	  _actions.Add(action_commandbarbutton_tag)
	  Dim action_commandbarcombobox_tag As New action_commandbarcombobox_tag(CType(0, ResolverActionAttributes))
	  _actions.Add(action_commandbarcombobox_tag)
	  Dim action_commandbarcontrol_tag As New action_commandbarcontrol_tag(CType(0, ResolverActionAttributes))
	  _actions.Add(action_commandbarcontrol_tag)
	  Dim action_commandbarpopup_tag As New action_commandbarpopup_tag(CType(0, ResolverActionAttributes))
	  _actions.Add(action_commandbarpopup_tag)
	  Dim action_iribboncontrol_tag As New action_iribboncontrol_tag(CType(0, ResolverActionAttributes))
	  _actions.Add(action_iribboncontrol_tag)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Tag"
		End Get
	End Property
	''' <summary>
	''' Comma-joined subject type ids, one for each action registered in InitializeMetadata; a type
	''' handled by an action but missing here, or the reverse, leaves the two out of step.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return _
			OfficeCommandBarButtonType.Id & "," & _
			OfficeCommandBarComboBoxType.Id & "," & _
			OfficeCommandBarControlType.Id & "," & _
			OfficeCommandBarPopupType.Id & "," & _
			OfficeIRibbonControlType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return _
			StringType.Id
		End Get
	End Property
	''' <summary>
	''' Shared, so other code can name this resolver without an instance; TypeId returns the same
	''' value.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.tag"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "tag"
		End Get
	End Property
  ''' <summary>
  ''' Handles Tag when the previous chain step produced a command bar button.
  ''' </summary>
  Public Class action_commandbarbutton_tag
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, StringType.Id)
	End Sub
	''' <summary>
	''' Matches only on the exact type id of the previous result; any other id returns False and
	''' leaves the element to another action.
	''' </summary>
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  ' Assignment path: the value's string form goes through ScriptUtils.UndoubleQuotes and is
	  ' then written to Tag by a late-bound call on the untyped object.
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Tag = newVal
		' After a set, the result is the subject itself rather than the new string, so the chain
		' continues on the same control.
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		' This is a late-bound read; CType turns a Nothing Tag into a Nothing string and converts
		' any other value by Visual Basic conversion rules.
		Dim v As Object = o.Tag
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Same get and set logic as the button action, matched on combo box results.
  ''' </summary>
  Public Class action_commandbarcombobox_tag
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Tag = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Tag
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Same get and set logic as the button action, matched on generic command bar control results.
  ''' </summary>
  Public Class action_commandbarcontrol_tag
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Tag = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Tag
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Same get and set logic as the button action, matched on popup results.
  ''' </summary>
  Public Class action_commandbarpopup_tag
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Tag = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Tag
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' The ribbon control action only reads.
  ''' </summary>
  Public Class action_iribboncontrol_tag
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("iribboncontrol", attributes, OfficeIRibbonControlType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeIRibbonControlType.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' Has no assignment branch: whether or not isSettingValue is set, it reads Tag and returns it
	''' as a string result.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  Dim o As Object = accessor.prev.result.obj
	  Dim v As Object = o.Tag
	  accessor.result = StringType.Result(CType(v, String))
	  accessor.resolved = True
	  Return accessor.result
	End Function
  End Class
End Class
