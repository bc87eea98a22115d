' Resolves xlHidden on a pivot field orientation value to the integer 0. It is exported to MEF and
' registers one parameterless action in InitializeMetadata. That action stores the integer result
' on the accessor and marks it resolved. Here the zero is the constant's actual value, not an
' empty or missing result, so code consuming it must not treat 0 as absent.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class xlHiddenResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The orientation type is the subject id and the integer type is the result id.
			MyBase.New("noparam", attributes, ExcelXlPivotFieldOrientationType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A bare xlHidden is accepted, and any arguments give False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' A result holding zero is still a resolved value; resolved is set just as for nonzero
			' constants.
			Dim res = IntegerType.Result(0)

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
			Return "xlHidden"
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
			Return "excel.xlpivotfieldorientation.xlhidden"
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
