' Provides read access to a pivot field's AutoShowCount for the script engine, returning it as an
' Integer element. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata registers its single action. The action checks that the previous step
' produced a pivot field and then reads the property late-bound.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class AutoShowCountResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotfield_autoshowcount = New action_pivotfield_autoshowcount(0)
		_actions.Add(action_pivotfield_autoshowcount)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoShowCount"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotFieldType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoshowcount"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoshowcount"
		End Get
	End Property

	Public Class action_pivotfield_autoshowcount
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, IntegerType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Acceptance depends only on the previous result's type id being the pivot field id.
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			' Execute never looks at isSettingValue, so an assignment in a script still performs
			' only this read.
			Dim subject As Object = accessor.prev.result.Obj
			Dim value As Object = subject.AutoShowCount
			' The late-bound value is wrapped as an Integer result, and accessor.result is both
			' stored and returned.
			accessor.result = IntegerType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
