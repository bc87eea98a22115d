' Reads and writes the FixedWidthFontSize property of web page font objects. One action is
' registered. Its Execute branches on accessor.isSettingValue: a write assigns a double to the
' wrapped object, and a read wraps the current value in a DoubleType result.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver FixedWidthFontSize"
''' <summary>
''' Resolver FixedWidthFontSize
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class FixedWidthFontSizeResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver FixedWidthFontSize"
	Public Class action_webpagefont_fixedwidthfontsize
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("webpagefont", attributes, OfficeWebPageFontType.Id, DoubleType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = OfficeWebPageFontType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' On a write the incoming value is taken as a double, for example 10.5, and assigned
			' to the font. The accessor's result is then set back to the previous result, so the
			' chain keeps pointing at the same font object rather than at 10.5.
			If accessor.isSettingValue Then
				Dim value = accessor.value.DoubleVal
				' get $this value
				Dim m_this = accessor.prev.result.Obj
				m_this.FixedWidthFontSize = value
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				' get $this value
				Dim m_this = accessor.prev.result.Obj
				' get value
				Dim value = m_this.FixedWidthFontSize
				' On a read the size is wrapped as a DoubleType result, so later steps dispatch on
				' the double type id.
				accessor.result = DoubleType.Result(value)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver FixedWidthFontSize Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FixedWidthFontSize"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeWebPageFontType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.fixedwidthfontsize"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "fixedwidthfontsize"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_webpagefont_fixedwidthfontsize
		Dim action_webpagefont_fixedwidthfontsize__0 = New action_webpagefont_fixedwidthfontsize(0)
		' No parameters are registered because the member is a property, and writes take their
		' value from accessor.value instead.
		_actions.Add(action_webpagefont_fixedwidthfontsize__0)
	End Sub
	#End Region
End Class
#End Region
