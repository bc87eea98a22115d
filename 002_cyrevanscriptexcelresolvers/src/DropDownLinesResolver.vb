' Provides a DropDownLines property on control-format subjects as an integer that scripts can get
' or set. The MEF-exported resolver registers one action. When the previous result is of
' ExcelControlFormatType, that action either assigns the property on the underlying object or
' returns the property's current value as an Integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DropDownLinesResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		' A single action covers the one subject type listed in SubjectTypeIds.
		Dim a1 As New action_controlformat_dropdownlines(0)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DropDownLines"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelControlFormatType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Declared result is Integer, which is the type used for the read branch below.
			Return IntegerType.ID
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.dropdownlines"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "dropdownlines"
		End Get
	End Property

	Public Class action_controlformat_dropdownlines
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.ID, IntegerType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only an exact ExcelControlFormatType.ID match is accepted.
			If accessor.prev.result.TypeId = ExcelControlFormatType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' IntegerVal is passed through UndoubleQuotes and held as a String, so the
				' assignment receives text rather than a number.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim result = accessor.prev.result.Obj

				result.[DropDownLines] = val
				' On a set, the control format stays the result instead of the number just
				' assigned.
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DropDownLines]
				' On a get, the current DropDownLines value is wrapped with IntegerType.Result.
				accessor.result = IntegerType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

End Class
