' Exposes a chart's RightAngleAxes to scripts for both reading and assignment. InitializeMetadata
' registers one action, which accepts a step whose previous result is a chart. Execute then either
' writes the incoming value to the chart or reads the value back as a generic object result. On
' both paths the accessor is marked resolved and its result is returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.context

<Export(GetType(IElementResolver))> _
Public Class RightAngleAxesResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_chart_rightangleaxes As New action_chart_rightangleaxes(0)
           _actions.Add(action_chart_rightangleaxes)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightAngleAxes"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelChartType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ObjectType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightangleaxes"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightangleaxes"
           End Get
	End Property
	
	Public Class action_chart_rightangleaxes 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Only a chart subject qualifies. The check reads accessor.prev, so a previous step
			' must exist.
			If accessor.prev.result.TypeId = ExcelChartType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' For an assignment, the value is taken as AnyVal, passed through
			' ScriptUtils.UndoubleQuotes and stored on the chart. The result is the chart itself
			' rather than the new value, so a chain continues on the same subject.
			If accessor.isSettingValue then
			Dim  	v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
			Dim 	subj = accessor.prev.result.Obj
			subj.RightAngleAxes = v 			
			accessor.result = accessor.prev.result
			accessor.resolved = True   
			Else

			Dim 	subj = accessor.prev.result.Obj
			' On the read path the value is wrapped with ObjectType.Result, matching the
			' ObjectType.Id that ResultTypeIds reports.
			Dim  	o = 	subj.RightAngleAxes
			accessor.result = ObjectType.Result(	o)
			accessor.resolved = True
			End IF

			Return accessor.result  
		End Function
	End Class
	
End Class
