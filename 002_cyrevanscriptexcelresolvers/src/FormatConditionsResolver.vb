' Lets a script step from an Excel range to its FormatConditions collection. The resolver derives
' from AbstractExcelCollectionResolver rather than the plain Excel base used by property
' resolvers. InitializeMetadata registers one nested action on it. The action accepts only a range
' predecessor. It reads the collection late bound and wraps it with the format-conditions type.
' Later elements in the chain can then operate on the collection.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FormatConditionsResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_range_formatconditions As New action_range_formatconditions(0)
		_actions.Add(action_range_formatconditions)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "FormatConditions"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelRangeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelFormatConditionsType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.formatconditions"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "formatconditions"
		End Get
	End Property

	Public Class action_range_formatconditions
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("range", attributes, ExcelRangeType.Id, ExcelFormatConditionsType.Id)
		End Sub

		''' <summary>
		''' Gates on the previous result being a range, which is the sole subject type declared by
		''' SubjectTypeIds.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
			Return False
		End Function

		''' <summary>
		''' There is no isSettingValue branch, so an assignment to this element still just returns
		''' the range's collection.
		''' </summary>
		Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim oSrc As Object
			oSrc = accessor.prev.result.Obj
			Dim value1 As Object = oSrc.FormatConditions
			' Wrapping with ExcelFormatConditionsType gives the result the type id that element
			' actions on the collection test in their CanHandle.
			accessor.result = ExcelFormatConditionsType.Result(value1)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

End Class
