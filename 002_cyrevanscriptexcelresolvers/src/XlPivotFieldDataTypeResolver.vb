' Maps the name XlPivotFieldDataType, used on an Excel subject, to a result typed as the pivot
' field data type, without any value attached. The MEF export makes the resolver discoverable.
' InitializeMetadata registers a single zero-argument action that builds the result and records it
' on the accessor. That result type is the subject type of xlDateResolver, xlNumberResolver and
' xlTextResolver, which is how their constants become reachable from it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>  _
Public Class XlPivotFieldDataTypeResolver
	Inherits AbstractExcelResolver


	Public Class action_noparam
		Inherits ElementResolverAction


		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' These are the subject id and the result id, in that order, matching SubjectTypeIds
			' and ResultTypeIds of the enclosing class.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotFieldDataTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only an access without parameters is handled; any argument count makes this return
			' False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim res As New Result()
			' Only TypeId is set on the new Result, so the element stands for a type rather than a
			' value.
			res.TypeId = ExcelXlPivotFieldDataTypeType.Id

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
			Return "XlPivotFieldDataType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlPivotFieldDataTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xlpivotfielddatatype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlpivotfielddatatype"
		End Get
	End Property

End Class
