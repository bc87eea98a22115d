' Resolves xlDataField, used on a pivot field orientation value, to the integer 4.
' XlPivotFieldOrientationResolver produces that subject type. The class is exported to MEF, and
' InitializeMetadata adds one action that accepts no arguments and writes the integer result onto
' the accessor. Among the orientation constants, this one returns the largest value: xlHidden 0,
' xlRowField 1, xlColumnField 2, xlPageField 3, xlDataField 4.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class xlDataFieldResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These ids must agree with SubjectTypeIds and ResultTypeIds further down.
			MyBase.New("noparam", attributes, ExcelXlPivotFieldOrientationType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' With arguments, this declines by returning False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' A new integer result is built from the literal 4 on each call.
			Dim res = IntegerType.Result(4)

			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		Dim action0 As New action_noparam(128)
		_actions.Add(action0)
	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDataField"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlPivotFieldOrientationType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfieldorientation.xldatafield"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

End Class
