' Resolves "Font" for two subject types, bullet formats and text ranges, and both yield an
' OfficeFont2Type result. Each subject has its own action, and each CanHandle accepts only its own
' type id, so at most one of the two matches a given previous result. Both Execute bodies read
' Font from the wrapped object and wrap it the same way, and neither checks isSettingValue.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver Font"
''' <summary>
''' Resolver Font
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FontResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver Font"
	''' <summary>
	''' Matches previous results typed OfficeBulletFormat2Type.
	''' </summary>
	Public Class action_bulletformat2_font
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeFont2Type.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get value
			Dim value = m_this.Font
			' Typing the result as OfficeFont2Type lets later steps dispatch on the font type id.
			accessor.result = OfficeFont2Type.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	''' <summary>
	''' Matches previous results typed OfficeTextRange2Type, and otherwise mirrors the bullet format
	''' action.
	''' </summary>
	Public Class action_textrange2_font
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeFont2Type.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get value
			Dim value = m_this.Font
			accessor.result = OfficeFont2Type.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver Font Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Font"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The comma-joined string lists the bullet format id first and the text range id
			' second, in the same order the actions are added below.
			Return OfficeBulletFormat2Type.Id & "," & OfficeTextRange2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeFont2Type.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.font"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "font"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_bulletformat2_font
		Dim action_bulletformat2_font__0 = New action_bulletformat2_font(0)
		' Both actions use attribute value 0 and no parameters, and they are appended in the same
		' order as SubjectTypeIds.
		_actions.Add(action_bulletformat2_font__0)
		' add action action_textrange2_font
		Dim action_textrange2_font__1 = New action_textrange2_font(0)
		_actions.Add(action_textrange2_font__1)
	End Sub
	#End Region
End Class
#End Region
