' Resolves xlAllDatesInPeriodApril, used on the pivot filter type, to the integer 60. The class
' reaches the resolver set through its MEF export. InitializeMetadata adds one parameterless
' action whose Execute sets the accessor's result and resolved flag and returns that result. The
' constant differs from its filter type neighbours only in name, Id and the literal it returns.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class xlAllDatesInPeriodAprilResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The filter type is the subject and an integer is the result, as in the other pivot
			' filter type constants.
			MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a zero-argument access qualifies; otherwise CanHandle answers False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The literal 60 is returned on every evaluation, independent of scope and context.
			Dim res = IntegerType.Result(60)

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
			Return "xlAllDatesInPeriodApril"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlPivotFilterTypeType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfiltertype.xlalldatesinperiodapril"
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
