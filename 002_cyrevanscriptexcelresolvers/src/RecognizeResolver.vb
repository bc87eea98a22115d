' Reads or writes the boolean Recognize member of an Excel smart-tag recognizers value. The single
' action accepts a previous result typed as smart-tag recognizers. Execute then either assigns a
' value taken from the accessor or reads the current setting and wraps it as a boolean result.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class RecognizeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim recognize As New action_smarttagrecognizers_recognize(Nothing)
		_actions.Add(recognize)
	End Sub

	Public Class action_smarttagrecognizers_recognize
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, common.BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			' No parameter count is checked here, so any arguments on the accessor have no effect
			' on either branch.
			If accessor.isSettingValue Then
				' The incoming value is read as a boolean, converted to a string with CStr and
				' passed through UndoubleQuotes before the assignment.
				Dim value = common.ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
				Dim excel_obj = accessor.prev.result.Obj
				excel_obj.Recognize = value

				' After an assignment the result is the recognizers value itself, not the boolean
				' that was set.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim excel_obj = accessor.prev.result.Obj
				Dim result = excel_obj.Recognize

				accessor.result = common.BooleanType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Recognize"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelSmartTagRecognizersType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return common.BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.recognize"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "recognize"
		End Get
	End Property

End Class
