' Resolves the constant xlSourceChart, reached from an XlSourceType-typed subject, to the integer
' 5. InitializeMetadata registers a single Constant action with no parameters. CanHandle accepts
' it only when there are no arguments. Execute builds IntegerType.Result(5), writes it to the
' accessor, flags the accessor resolved and returns it. It shares its subject id with the other
' xlSource constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlSourceChartResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' The Constant attribute marks a fixed value, unlike the None used by the enumeration
	''' resolvers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata() 
	
		'PUBLIC CONSTANT xlSourceChart As XlSourceType = 5
		Dim action_noparam As action_noparam = _
			New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlSourceChart"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The constant can only be looked up on values that carry the XlSourceType type id.
			Return ExcelXlSourceTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property [Id]() As String
		Get
			' The id nests the lowercased constant name under the xlsourcetype id.
			Return "excel.xlsourcetype.xlsourcechart"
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

	'PUBLIC CONSTANT xlSourceChart As XlSourceType = 5
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlSourceTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

			' An access with no arguments yields IntegerType.Result(5), which must match the
			' declared constant value.
			Dim res As Result = IntegerType.Result(5)
			' The result is stored on the accessor before it is flagged resolved, and the same
			' object is returned.
			accessor.result = res
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
