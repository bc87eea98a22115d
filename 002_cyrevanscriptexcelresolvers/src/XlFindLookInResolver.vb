' Turns the name XlFindLookIn on the Excel root type into a Result typed as ExcelXlFindLookInType,
' through one MEF-exported resolver with a single parameterless action. That type id is the
' subject of xlCommentsResolver, xlFormulasResolver and xlValuesResolver, so their integer
' constants are resolved against the Result produced here.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlFindLookInResolver
	Inherits AbstractExcelResolver

	Class action_noparam
		Inherits ElementResolverAction
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFindLookInType.Id)
		End Sub
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a reference with no parameters is handled.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Execute stores the new typed Result on the accessor and sets resolved before
			' returning it, which is the same contract the constant resolvers follow.
			accessor.result = New Result With {.TypeId = ExcelXlFindLookInType.Id}
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(0))
	End Sub
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlFindLookIn"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlFindLookInType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' This Id is the prefix of the three look-in member ids, for example
			' excel.xlfindlookin.xlvalues.
			Return "excel.xlfindlookin"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xlfindlookin"
		End Get
	End Property
End Class
