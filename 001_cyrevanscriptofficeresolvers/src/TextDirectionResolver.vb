' Lets scripts read and write the TextDirection of paragraph format and text column objects. Each
' nested action claims an element whose previous result carries its subject type id. It then reads
' or assigns the property through late binding on the wrapped object. Reads are wrapped in the
' text direction result type. InitializeMetadata and SubjectTypeIds must name the same two subject
' types.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class TextDirectionResolver
Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
	  Dim action_paragraphformat2_textdirection As New action_paragraphformat2_textdirection(CType(0, ResolverActionAttributes))
	  _actions.Add(action_paragraphformat2_textdirection)
	  Dim action_textcolumn2_textdirection As New action_textcolumn2_textdirection(CType(0, ResolverActionAttributes))
	  _actions.Add(action_textcolumn2_textdirection)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "TextDirection"
		End Get
	End Property
	''' <summary>
	''' Two comma-joined subject ids, matching the two actions added in InitializeMetadata.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return _
			OfficeParagraphFormat2Type.Id & "," & _
			OfficeTextColumn2Type.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return _
			OfficeMsoTextDirectionType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.textdirection"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "textdirection"
		End Get
	End Property
  Public Class action_paragraphformat2_textdirection
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeMsoTextDirectionType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' For a set, AnyVal is converted to a string and passed through ScriptUtils.UndoubleQuotes
	''' before assignment; any conversion from that string to the property's own type happens inside
	''' the late-bound assignment.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(CType(accessor.value.AnyVal, String))
		Dim o As Object = accessor.prev.result.obj
		o.TextDirection = newVal
		' Returning the subject rather than the new direction lets a chain continue on the same
		' paragraph format.
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.TextDirection
		' Reads keep the raw property value and hand it to OfficeMsoTextDirectionType.Result to
		' wrap, with no string conversion.
		accessor.result = OfficeMsoTextDirectionType.Result(v)
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
  ''' <summary>
  ''' Same logic as the paragraph format action, matched on text column results.
  ''' </summary>
  Public Class action_textcolumn2_textdirection
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("textcolumn2", attributes, OfficeTextColumn2Type.Id, OfficeMsoTextDirectionType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeTextColumn2Type.Id Then
		Return True
	  End If
	  Return False
	End Function

	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  If (accessor.isSettingValue) Then
		Dim newVal As String = _
			ScriptUtils.UndoubleQuotes(CType(accessor.value.AnyVal, String))
		Dim o As Object = accessor.prev.result.obj
		o.TextDirection = newVal
		accessor.result = accessor.prev.result
		accessor.resolved = True
	  Else
		Dim o As Object = accessor.prev.result.obj
		Dim v As Object = o.TextDirection
		accessor.result = OfficeMsoTextDirectionType.Result(v)
		accessor.resolved = True
	  End If
	  Return accessor.result
	End Function
  End Class
End Class
