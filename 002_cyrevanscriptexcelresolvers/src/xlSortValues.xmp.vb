' Resolves the constant xlSortValues on an XlSortType-typed subject to the integer 1.
' InitializeMetadata registers one Constant action that takes no parameters. CanHandle accepts it
' only when the accessor has no arguments. Execute builds IntegerType.Result(1), places it on the
' accessor, sets the resolved flag and returns it. Its subject id is the type id that the
' XlSortType resolver produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlSortValuesResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' Constant marks this action as a fixed value, whereas the enumeration resolvers pass None.
	''' </summary>
	Protected Overrides Sub InitializeMetadata() 
	
		'PUBLIC CONSTANT xlSortValues As XlSortType = 1
		Dim action_noparam As action_noparam = _
			New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlSortValues"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Scoping to ExcelXlSortTypeType.Id separates this 1 from xlAscending's 1 and
			' xlSortColumns's 1, which belong to other types.
			Return ExcelXlSortTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property [Id]() As String
		Get
			' The dotted id puts the constant under the xlsorttype enumeration id.
			Return "excel.xlsorttype.xlsortvalues"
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

	'PUBLIC CONSTANT xlSortValues As XlSortType = 1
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

			' An argument-free access returns IntegerType.Result(1). This value must stay in line
			' with the declared constant.
			Dim res As Result = IntegerType.Result(1)
			' The result is set before resolved becomes True, so the accessor is complete when it
			' is flagged.
			accessor.result = res
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
