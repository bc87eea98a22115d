' Maps the script element FooterMargin onto the FooterMargin member of an Excel page-setup object
' produced by the previous element. The exported resolver registers a single nested action in
' InitializeMetadata. That action's CanHandle accepts only a page-setup predecessor. Its Execute
' either assigns a double or reads the margin back wrapped as a double result. Both branches mark
' the accessor as resolved before returning its result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FooterMarginResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pagesetup_footermargin As New action_pagesetup_footermargin(0)
		_actions.Add(action_pagesetup_footermargin)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FooterMargin"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPageSetupType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.footermargin"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "footermargin"
		End Get
	End Property

	Public Class action_pagesetup_footermargin
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
			Return False
		End Function

		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			' A write takes the value straight from DoubleVal, so unlike the string-based setters
			' no quote stripping is applied.
			If accessor.isSettingValue Then
				Dim value1 As Double = accessor.value.DoubleVal
				oSrc = accessor.prev.result.Obj
				oSrc.FooterMargin = value1
				' After a set the page-setup result is passed on unchanged, so the next element in
				' the chain still works on the page setup rather than on the number.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				oSrc = accessor.prev.result.Obj
				' Late-bound read through Object; whatever the runtime type of the returned value,
				' it is wrapped by DoubleType.Result.
				Dim value1 As Object = oSrc.FooterMargin
				accessor.result = DoubleType.Result(value1)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

End Class
