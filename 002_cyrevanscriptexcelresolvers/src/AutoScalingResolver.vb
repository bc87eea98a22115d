' Exposes the AutoScaling property of an Excel chart to the script engine as a Boolean element,
' and exports it through MEF as an IElementResolver. InitializeMetadata registers a single chart
' action. That action runs only when the previous step's result carries the chart type id. In set
' mode it writes the property and returns the chart so the chain continues. In get mode it reads
' the property and wraps it as a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class AutoScalingResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_chart_autoscaling = New action_chart_autoscaling(0)
		_actions.Add(action_chart_autoscaling)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoScaling"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelChartType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoscaling"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoscaling"
		End Get
	End Property

	Public Class action_chart_autoscaling
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Matching is by the type id of the preceding result alone; anything other than a
			' chart makes the engine look elsewhere.
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			If accessor.isSettingValue Then
				' The value arrives as a String after UndoubleQuotes, and the Object-typed subject
				' makes the assignment late-bound, so the conversion happens at run time.
				Dim objvalue As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

				Dim subject As Object = accessor.prev.result.Obj
				subject.AutoScaling = objvalue

				' The subject's own result is reused, so an expression that sets AutoScaling still
				' yields the chart.
				accessor.result = accessor.prev.result
				accessor.resolved = True

			Else
				Dim subject As Object = accessor.prev.result.Obj
				Dim value As Object = subject.AutoScaling
				accessor.result = BooleanType.Result(value)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
