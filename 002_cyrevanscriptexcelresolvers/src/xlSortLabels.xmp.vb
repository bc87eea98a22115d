' Resolves the constant xlSortLabels, looked up on an XlSortType-typed subject, to the integer 2.
' One parameterless action flagged Constant is registered. It is accepted when Has0Params is true.
' Execute stores the integer result on the accessor, flags the accessor resolved and returns the
' result. The subject id is the same type id that the XlSortType resolver gives its result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlSortLabelsResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Constant distinguishes this fixed-value action from the None-flagged actions of the
	''' enumeration resolvers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata() 
	
		'PUBLIC CONSTANT xlSortLabels As XlSortType = 2
		Dim action_noparam As action_noparam = _
			New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlSortLabels"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Scoping the constant to ExcelXlSortTypeType.Id keeps it apart from xlDescending,
			' which also yields 2 but belongs to XlSortOrder.
			Return ExcelXlSortTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property [Id]() As String
		Get
			' The dotted id places the constant under the xlsorttype id, following the same
			' pattern as the other constants.
			Return "excel.xlsorttype.xlsortlabels"
		End Get
	End Property

	Public Overrides ReadOnly Property [TypeId]() As String
		Get
			Return [Id]
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

	'PUBLIC CONSTANT xlSortLabels As XlSortType = 2
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlSortTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

			' With no arguments, xlSortLabels gives IntegerType.Result(2). This number has to stay
			' equal to the declared constant.
			Dim res As Result = IntegerType.Result(2)
			' The result is written before the resolved flag is set, so the accessor is never
			' resolved without a result.
			accessor.result = res
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
