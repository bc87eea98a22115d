' Makes XlSortOn reachable from an Excel subject and resolves it to a result that holds only the
' type id ExcelXlSortOnType.Id. InitializeMetadata adds one parameterless action. CanHandle
' accepts it when no arguments are present. Execute stores the typed result on the accessor and
' returns it. The xlSortOnValues resolver uses this type id as its subject, so its constant is
' looked up on the value made here.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Exported through MEF as an IElementResolver so that composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlSortOnResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata() 
	
		'PUBLIC Enumeration XlSortOn
		Dim action_noparam As action_noparam = _
			New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)

	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlSortOn"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' The result type is the XlSortOn enumeration id, not an integer, which marks this as
			' a type lookup rather than a constant.
			Return ExcelXlSortOnType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property [Id]() As String
		Get
			Return "excel.xlsorton"
		End Get
	End Property

	Public Overrides ReadOnly Property [TypeId]() As String
		Get
			Return [Id]
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlsorton"
		End Get
	End Property

	'PUBLIC Enumeration XlSortOn
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The two ids repeat SubjectTypeIds and ResultTypeIds in that order and must be kept
			' consistent with them.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSortOnType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

			' The Result carries only the type id and no value.
			Dim res As Result = New Result
			res.TypeId = ExcelXlSortOnType.Id
			accessor.result = res
			' Marking the accessor resolved records that this access has produced its result.
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

End Class
