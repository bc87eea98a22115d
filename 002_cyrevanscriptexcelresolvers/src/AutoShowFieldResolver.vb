' Provides read access to a pivot field's AutoShowField for the script engine, returning it as a
' String element. The class is exported through MEF as an IElementResolver, and InitializeMetadata
' registers one action. That action accepts only a preceding pivot field result and reads the
' property late-bound.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class AutoShowFieldResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotfield_autoshowfield = New action_pivotfield_autoshowfield(0)
		_actions.Add(action_pivotfield_autoshowfield)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoShowField"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotFieldType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.autoshowfield"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoshowfield"
		End Get
	End Property

	Public Class action_pivotfield_autoshowfield
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' The action matches purely on the previous result's type id, so other subjects are
			' declined.
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			' No setter branch exists, so even an accessor in set mode just reads the current
			' field and returns it.
			Dim subject As Object = accessor.prev.result.Obj
			Dim value As Object = subject.AutoShowField
			' The value is wrapped as a String result, giving later chain steps a string-typed
			' element.
			accessor.result = StringType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
