' Resolves the Shapes collection of an Excel chart or worksheet. The class is exported through MEF
' as an IElementResolver and derives from the collection resolver base. InitializeMetadata
' registers one action for each subject type. Each action accepts only when the previous element's
' result has its subject type id, reads Shapes from that result's object by late binding and wraps
' the collection as a shapes result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ShapesResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_chart_shapes(ResolverActionAttributes.None)
		_actions.Add(a1)
		Dim a2 As New action_worksheet_shapes(ResolverActionAttributes.None)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Shapes"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The chart id comes first, then the worksheet id; each one is matched by an action
			' registered in InitializeMetadata.
			Return (ExcelChartType.Id + "," + ExcelWorksheetType.Id)
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelShapesType.Id
		End Get
	End Property

	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.shapes"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "shapes"
		End Get
	End Property

#Region "Actions"


#Region "Chart.Shapes"
	' Chart.Shapes
	Class action_chart_shapes
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, ExcelShapesType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Compares against the chart id only, so a worksheet subject falls through to the
			' worksheet action.
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			' xlChartObjects holds the Shapes collection read from the chart, not a chart-object
			' collection; the worksheet action reuses the same variable name.
			Dim xlChartObjects = xlObj.Shapes
			' Wraps the collection in ExcelShapesType and stores it on the accessor before
			' returning it.
			accessor.result = ExcelShapesType.Result(xlChartObjects)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#Region "Worksheet.Shapes"
	' Worksheet.Shapes
	Class action_worksheet_shapes
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelShapesType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' The body is identical to the chart action; only the accepted subject type id differs.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlChartObjects = xlObj.Shapes
			accessor.result = ExcelShapesType.Result(xlChartObjects)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
