' Publishes the XlFillWith name as a MEF-exported IElementResolver whose subject is the Excel root
' type and whose result is typed as ExcelXlFillWithType. Its single parameterless action produces
' a Result that carries only that type id. That Result then serves as the subject for member
' resolvers such as xlFillWithFormatsResolver, which declares the same type id as its subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlFillWithResolver
	Inherits AbstractExcelResolver

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' With ExcelType.Id as subject and ExcelXlFillWithType.Id as result, this action moves
			' a script from the Excel object to the fill-with type, not to a value.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFillWithType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Only TypeId is set on the new Result, so it carries a type for later member lookups
			' and no value.
			accessor.result = New Result With {.TypeId = ExcelXlFillWithType.Id}
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		' Attribute value 0, unlike the 128 used by the constant-member resolvers.
		_actions.Add(New action_noparam(0))
	End Sub
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlFillWith"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlFillWithType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlfillwith"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlfillwith"
		End Get
	End Property
End Class
