' Resolves the constant xlSortColumns on an XlSortOrientation-typed subject to the integer 1.
' InitializeMetadata registers one Constant action. CanHandle takes it only when the accessor has
' no parameters. Execute wraps the number with IntegerType.Result, sets it on the accessor and
' returns it. The subject id ties it to the XlSortOrientation resolver, whose result carries that
' same type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlSortColumnsResolver
	Inherits AbstractExcelResolver
	
	''' <summary>
	''' A Constant-flagged action signals a fixed value. The enumeration resolvers pass None
	''' instead.
	''' </summary>
	Protected Overrides Sub InitializeMetadata() 
	
		'PUBLIC CONSTANT xlSortColumns As XlSortOrientation = 1
		Dim action_noparam As action_noparam = _
			New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(action_noparam)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlSortColumns"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject must be the XlSortOrientation type id, so this constant is not offered
			' on a plain Excel subject.
			Return ExcelXlSortOrientationType.Id
		End Get
	End Property

	Public Shared ReadOnly Property [Id]() As String
		Get
			Return "excel.xlsortorientation.xlsortcolumns"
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

	'PUBLIC CONSTANT xlSortColumns As XlSortOrientation = 1
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject and result ids here match SubjectTypeIds and ResultTypeIds, in that
			' order.
			MyBase.New("noparam", attributes, ExcelXlSortOrientationType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Any call with arguments falls through to False and is not handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

			' For example, xlSortColumns with no arguments resolves to IntegerType.Result(1), the
			' same number as xlAscending but under a different subject type.
			Dim res As Result = IntegerType.Result(1)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
