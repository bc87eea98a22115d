' Exposes the WebSelectionType setting of an Excel QueryTable to scripts for reading and writing.
' The exported resolver declares a QueryTable subject and an XlWebSelectionType result, and
' registers one ReadWrite action for that pair. CanHandle accepts the step only after a QueryTable
' result. Execute either assigns the script value, taken as AnyVal, to the property, or reads it
' and wraps it in the XlWebSelectionType type. It works through late binding on the result's Obj.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' MEF discovers the class as an IElementResolver through this Export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebSelectionTypeResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' The single action covers both reading and writing of WebSelectionType.
		Dim action_querytable_webselectiontype As _
			New action_querytable_webselectiontype(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webselectiontype)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name is the member that Execute gets and sets on the QueryTable.
			Return "WebSelectionType"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The declared result type is the one used to wrap values in Execute's read branch.
			Return ExcelXlWebSelectionTypeType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webselectiontype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId forwards to the shared Id, keeping the two identical.
			Return WebSelectionTypeResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webselectiontype"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webselectiontype
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must match the resolver's metadata and the check in CanHandle.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlWebSelectionTypeType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Acceptance depends only on the previous result's type id.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' AnyVal supplies the value, which ScriptUtils.UndoubleQuotes converts to a
				' String. Any conversion to the property's type occurs in the late-bound set.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

				Dim obj As Object = accessor.prev.result.Obj
				' The assignment binds late, so errors in the member or value surface only at run
				' time.
				obj.WebSelectionType = value

				' A write returns the QueryTable result, letting a chain continue on the same
				' table.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebSelectionType

				' A read is wrapped as the XlWebSelectionType type for any following step.
				accessor.result = ExcelXlWebSelectionTypeType.Result(res)
			End If

			' Both branches mark the step resolved before the result is returned.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
