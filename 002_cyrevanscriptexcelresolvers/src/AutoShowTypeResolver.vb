' Provides read access to a pivot field's AutoShowType for the script engine, returning it as an
' Integer element. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata registers one action. That action accepts only a preceding pivot field result
' and reads the property late-bound.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class AutoShowTypeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotfield_autoshowtype = New action_pivotfield_autoshowtype(0)
		_actions.Add(action_pivotfield_autoshowtype)

	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "AutoShowType"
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
			Return "excel.autoshowtype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "autoshowtype"
		End Get
	End Property

	Public Class action_pivotfield_autoshowtype
		Inherits ElementResolverAction


		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, IntegerType.Id)

		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dispatch depends solely on the previous result's type id matching the pivot field
			' id.
			If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			' Execute does not check isSettingValue, so an accessor in set mode still only reads
			' the property.
			Dim subject As Object = accessor.prev.result.Obj
			Dim value As Object = subject.AutoShowType
			' The late-bound value is wrapped as an Integer result and returned to the caller.
			accessor.result = IntegerType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
