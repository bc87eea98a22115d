' Lets scripts read and assign the WebFormatting setting of an Excel QueryTable. The exported
' resolver declares a QueryTable subject and an XlWebFormatting result, and registers one action
' for that pair. CanHandle accepts the step only after a QueryTable result. Execute writes the
' script value, taken as AnyVal, onto the underlying object, or reads the current value and wraps
' it as the XlWebFormatting type. All member access is late bound.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The class is exported to MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WebFormattingResolver
	Inherits AbstractExcelResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' A single ReadWrite action handles both directions of the WebFormatting mapping.
		Dim action_querytable_webformatting As _
			New action_querytable_webformatting(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_querytable_webformatting)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name matches the member that Execute accesses on the QueryTable.
			Return "WebFormatting"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelQueryTableType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result id names the enumeration-style type used to wrap values read in Execute.
			Return ExcelXlWebFormattingType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.webformatting"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' The instance id simply forwards to the shared Id.
			Return WebFormattingResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "webformatting"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_querytable_webformatting
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here must match the resolver's own metadata above.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlWebFormattingType.Id)
		End Sub

		''//---------------------------------------------------------------
		''//	 methods
		''//---------------------------------------------------------------
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' The decision looks only at the type id of the preceding result.
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The value is taken as AnyVal and converted to a String by
				' ScriptUtils.UndoubleQuotes. Mapping that string onto the property's type happens
				' in the late-bound assignment.
				Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

				Dim obj As Object = accessor.prev.result.Obj
				' obj is an Object, so the property set is resolved at run time on the COM object.
				obj.WebFormatting = value

				' A write keeps the QueryTable as the step's result, so chaining continues on the
				' table.
				accessor.result = accessor.prev.result
			Else
				Dim obj As Object = accessor.prev.result.Obj
				Dim res As Object = obj.WebFormatting

				' A read is wrapped in the XlWebFormatting type, so later steps match on its id.
				accessor.result = ExcelXlWebFormattingType.Result(res)
			End If

			' Whichever branch ran, the step is marked resolved here.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
