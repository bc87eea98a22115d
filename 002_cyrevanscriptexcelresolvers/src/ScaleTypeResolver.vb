' Provides a ScaleType element for chart axes. Its single action reads the axis's ScaleType and
' wraps it as an XlScaleType result. When the script assigns to it, the action writes the new
' value and keeps the axis as the result.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ScaleTypeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()

		Dim action_axis_scaletype = New action_axis_scaletype(0)
		_actions.Add(action_axis_scaletype)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ScaleType"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelAxisType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Reads produce this type, which is also the result type passed to the action's base
			' constructor.
			Return ExcelXlScaleTypeType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.scaletype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "scaletype"
		End Get
	End Property

	Public Class action_axis_scaletype
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlScaleTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelAxisType.Id Then
				Return True
			End If
			Return False

		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' Unlike the SavePassword actions, the value is taken through AnyVal, converted to
				' text with CStr, and passed through ScriptUtils.UndoubleQuotes. What is assigned
				' is that processed text, not the original value.
				Dim paramVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
				Dim elementObject = accessor.prev.result.Obj
				elementObject.ScaleType = paramVal
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim elementObject = accessor.prev.result.Obj
				Dim retobj = elementObject.ScaleType
				' The raw property value is wrapped with ExcelXlScaleTypeType.Result, so the next
				' step sees the scale type id instead of the axis.
				accessor.result = ExcelXlScaleTypeType.Result(retobj)
				accessor.resolved = True
			End If
			Return accessor.result

		End Function

	End Class

End Class
