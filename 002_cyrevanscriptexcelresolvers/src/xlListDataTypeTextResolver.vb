' Defines the script constant xlListDataTypeText in the list data type group. On an
' ExcelXlListDataTypeType subject, with no arguments, it resolves to the integer 1. It is exported
' via MEF as an IElementResolver. InitializeMetadata adds one Const action, whose CanHandle admits
' only the bare form and whose Execute produces the fixed integer.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
   Public Class xlListDataTypeTextResolver
       Inherits AbstractExcelResolver

       Protected Overrides Sub InitializeMetadata()
		Dim action_noparam = new action_noparam(ResolverActionAttributes.Const)

           _actions.Add(action_noparam)
       End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlListDataTypeText"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlListDataTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The id nests under the group id "excel.xllistdatatype", in line with SubjectTypeIds.
			Return "excel.xllistdatatype.xllistdatatypetext"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

       Public Class action_noparam
           Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlListDataTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Any argument makes this return False, so only the parameterless form resolves.
			If accessor.Has0Params Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


			' The value is fixed at 1, independent of scope, context and subject.
			Dim res As Result = IntegerType.Result(1)

			' The accessor holds the result and is marked resolved, and that same object is
			' returned.
			accessor.result = res
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class
End Class
