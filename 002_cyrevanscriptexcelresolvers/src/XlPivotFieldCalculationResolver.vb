' Resolves the script name XlPivotFieldCalculation, applied to an Excel subject, into a result
' that carries only a type id and no value. The class is found by MEF through its IElementResolver
' export. InitializeMetadata registers one nested action: its CanHandle accepts only parameterless
' accesses, and its Execute writes the result back onto the accessor. The result type id equals
' the subject type of xlRunningTotalResolver, so a script can step from this element to that
' constant.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class XlPivotFieldCalculationResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids given here repeat SubjectTypeIds and ResultTypeIds below,
			' so changing one without the other leaves them disagreeing.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotFieldCalculationType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' A call with arguments, for example XlPivotFieldCalculation(1), makes this return
			' False, so the action does not claim it.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim res As New Result()
			res.TypeId = ExcelXlPivotFieldCalculationType.Id

			' The returned object is the one just stored on the accessor, with resolved set first.
			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		Dim action0 As New action_noparam(0)
		_actions.Add(action0)
	End Sub


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlPivotFieldCalculation"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlPivotFieldCalculationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfieldcalculation"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlpivotfieldcalculation"
		End Get
	End Property

End Class
