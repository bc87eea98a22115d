' Exposes the Rng property of a sort object to scripts as an Excel range element. Unlike the
' resolvers built on AbstractExcelResolver, it inherits AbstractExcelCollectionResolver. Its
' single action still reads one property: CanHandle requires the previous result to be a sort, and
' Execute wraps subj.Rng with ExcelRangeType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.context

<Export(GetType(IElementResolver))> _
Public Class RngResolver 
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_sort_rng As New action_sort_rng(0)
           _actions.Add(action_sort_rng)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "Rng"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelSortType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ExcelRangeType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rng"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rng"
           End Get
	End Property
	
	Public Class action_sort_rng 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("sort", attributes, ExcelSortType.Id, ExcelRangeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Only a sort subject qualifies. A range subject is rejected even though a range is
			' this resolver's result type.
			If accessor.prev.result.TypeId = ExcelSortType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' There is no isSettingValue branch, so Rng is read only. The range wrapped by
			' ExcelRangeType.Result becomes the accessor's resolved result.
			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.Rng
			accessor.result = ExcelRangeType.Result(	o)
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
End Class
