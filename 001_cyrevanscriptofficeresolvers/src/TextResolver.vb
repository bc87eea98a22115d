' Gives scripts the Text property of combo boxes, custom XML nodes, custom XML validation errors
' and text ranges. InitializeMetadata registers four nested actions. The engine asks each action's
' CanHandle, which tests the type id of the previous step's result. The chosen Execute then reads
' or writes Text on the wrapped object through late binding. Three of the actions accept
' assignment and return the subject afterwards, while the validation error action only reads. All
' reads come back as string results.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class TextResolver
Inherits AbstractOfficeResolver
	''' <summary>
	''' The order of the adds sets the order of _actions; every action gets the zero
	''' ResolverActionAttributes value.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
	  Dim action_commandbarcombobox_text As New action_commandbarcombobox_text(CType(0, ResolverActionAttributes))
	  _actions.Add(action_commandbarcombobox_text)
	  Dim action_customxmlnode_text As New action_customxmlnode_text(CType(0, ResolverActionAttributes))
	  _actions.Add(action_customxmlnode_text)
	  Dim action_customxmlvalidationerror_text As New action_customxmlvalidationerror_text(CType(0, ResolverActionAttributes))
	  _actions.Add(action_customxmlvalidationerror_text)
	  Dim action_textrange2_text As New action_textrange2_text(CType(0, ResolverActionAttributes))
	  _actions.Add(action_textrange2_text)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Text"
		End Get
	End Property
	''' <summary>
	''' Four subject ids, one for each registered action; adding a subject means updating both this
	''' list and InitializeMetadata.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return _
			OfficeCommandBarComboBoxType.Id & "," & _
			OfficeCustomXMLNodeType.Id & "," & _
			OfficeCustomXMLValidationErrorType.Id & "," & _
			OfficeTextRange2Type.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return _
			StringType.Id
		End Get
	End Property
	''' <summary>
	''' Shared id that keeps this resolver distinct from the other Office resolvers; TypeId exposes
	''' it per instance.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.text"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "text"
		End Get
	End Property
  Public Class action_commandbarcombobox_text
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
	End Sub
	''' <summary>
	''' Accepts only results whose type id is exactly the combo box id.
	''' </summary>
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' Setting passes the value's string form through ScriptUtils.UndoubleQuotes before the
	''' late-bound write to Text.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Text = newVal
		' The subject stays as the result after a set, so later steps of the chain act on the
		' combo box, not on the text.
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Text
		' A Nothing Text becomes a Nothing string, and other values are converted by Visual Basic
		' CType rules.
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Same get and set handling as the combo box action, for custom XML nodes.
  ''' </summary>
  Public Class action_customxmlnode_text
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Text = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Text
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Validation error action, which has only the read path.
  ''' </summary>
  Public Class action_customxmlvalidationerror_text
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' Has no assignment branch: this action always reads Text, even when isSettingValue is set.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  Dim o As Object = accessor.prev.result.obj
	  Dim v As Object = o.Text
	  accessor.result = StringType.Result(CType(v, String))
	  accessor.resolved = True
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Text range action with the full get and set path of the combo box action.
  ''' </summary>
  Public Class action_textrange2_text
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, StringType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
		Dim o As Object = accessor.prev.result.obj
		o.Text = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.Text
		accessor.result = StringType.Result(CType(v, String))
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
End Class
