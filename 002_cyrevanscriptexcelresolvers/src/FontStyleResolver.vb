' Exposes a script element named FontStyle that reads or writes the FontStyle member of an Excel
' font object produced by the previous element in an access chain. The resolver is exported
' through MEF as an IElementResolver. InitializeMetadata registers one nested action. That
' action's CanHandle gates on the previous result's type id, and its Execute performs the get or
' set. A read wraps the current value as an object-typed result. A write hands back the previous
' font result so the chain continues on the font.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FontStyleResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Puts the resolver's only action into _actions; the resolver itself holds no get or set
	''' logic.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action_font_fontstyle As New action_font_fontstyle(0)
		_actions.Add(action_font_fontstyle)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FontStyle"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelFontType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ObjectType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.fontstyle"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "fontstyle"
		End Get
	End Property

	Public Class action_font_fontstyle
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
		End Sub

		''' <summary>
		''' Accepts only when the preceding element resolved to an Excel font, so the same element
		''' name on any other subject is declined here.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelFontType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			' Both branches set resolved to True; they differ in what becomes the result: the font
			' itself after a write, the style value after a read.
			If accessor.isSettingValue Then
				' The incoming value is read through AnyVal and passed through UndoubleQuotes
				' before being held as a String.
				Dim value1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				oSrc = accessor.prev.result.Obj
				' oSrc is typed Object, so this assignment is late bound and checked against the
				' runtime object only when it executes.
				oSrc.FontStyle = value1
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				Dim value1 As Object = oSrc.FontStyle
				accessor.result = ObjectType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

End Class
