' Makes XlFilterAllDatesInPeriod resolvable on the Excel root type, exported through MEF as an
' IElementResolver. Its only action accepts a reference with no parameters. It returns a new
' Result whose sole content is the ExcelXlFilterAllDatesInPeriodType id, so any further lookup is
' made against that type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlFilterAllDatesInPeriodResolver
	Inherits AbstractExcelResolver

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds
			' further down, because both describe the same resolution step.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFilterAllDatesInPeriodType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' No value is attached; the Result carries only the type id, and it is stored on the
			' accessor and marked resolved before being returned.
			accessor.result = New Result With {.TypeId = ExcelXlFilterAllDatesInPeriodType.Id}
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		' Registered once with attribute value 0, like the other type resolvers.
		_actions.Add(New action_noparam(0))
	End Sub
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlFilterAllDatesInPeriod"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlFilterAllDatesInPeriodType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlfilteralldatesinperiod"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlfilteralldatesinperiod"
		End Get
	End Property
End Class
