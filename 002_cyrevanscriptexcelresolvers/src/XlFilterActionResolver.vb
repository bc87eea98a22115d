' Resolves the name XlFilterAction on the Excel root type into a typed Result that holds no value.
' It does this through one MEF-exported resolver with a single parameterless action. The Result's
' type id, ExcelXlFilterActionType.Id, is the subject type of xlFilterCopyResolver and
' xlFilterInPlaceResolver, so those constants are reached as members of what this resolver
' returns.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlFilterActionResolver
	Inherits AbstractExcelResolver

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFilterActionType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Declines any reference with parameters, and since no other action is registered,
			' this resolver leaves such a reference unresolved.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' A new Result is created on each call and holds only the type id that member lookups
			' match on.
			accessor.result = New Result With {.TypeId = ExcelXlFilterActionType.Id}
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(0))
	End Sub
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlFilterAction"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlFilterActionType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Parent id of excel.xlfilteraction.xlfiltercopy and
			' excel.xlfilteraction.xlfilterinplace.
			Return "excel.xlfilteraction"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlfilteraction"
		End Get
	End Property
End Class
