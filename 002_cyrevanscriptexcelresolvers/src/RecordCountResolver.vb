' Resolves RecordCount as an integer for two Excel subjects, a pivot cache and a pivot item.
' InitializeMetadata registers one action per subject. Both actions have the same Execute body and
' differ only in the type id their CanHandle tests, so the type id of the previous step's result
' decides which one applies. The resolver reports both subject ids as a comma-separated list and a
' single integer result id.
Imports System.ComponentModel.Composition

<Export(GetType(common.IElementResolver))> _
Public Class RecordCountResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Registration order follows the order of SubjectTypeIds: pivot cache first, then pivot
		' item.
		Dim ch_recordcount As New action_pivotcache_recordcount(Nothing)
		_actions.Add(ch_recordcount)

		Dim it_recordcount As New action_pivotitem_recordcount(Nothing)
		_actions.Add(it_recordcount)
	End Sub

	Public Class action_pivotcache_recordcount
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("pivotcache", attributes, ExcelPivotCacheType.Id, common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			' This action declines pivot items; a pivot item matches only the second action's
			' test.
			If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			' RecordCount is read with no arguments and wrapped by IntegerType.Result, so the
			' value carries the integer type id onward.
			Dim result = spreadsheet.RecordCount

			accessor.result = common.IntegerType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Class action_pivotitem_recordcount
		Inherits common.ElementResolverAction

		Public Sub New(ByVal attributes As common.ResolverActionAttributes)
			MyBase.new("pivotitem", attributes, ExcelPivotItemType.Id, common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
													ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
														ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
			Dim spreadsheet = accessor.prev.result.Obj
			' Same read as the pivot cache action; only the subject check differs.
			Dim result = spreadsheet.RecordCount

			accessor.result = common.IntegerType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "RecordCount"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Joined with a comma in action order. The result id is a single entry because both
			' actions yield integers.
			Return ExcelPivotCacheType.Id & "," & ExcelPivotItemType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return common.IntegerType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			' TypeId returns this same constant, so the instance and the shared property always
			' agree.
			Return "excel.recordcount"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "recordcount"
		End Get
	End Property

End Class
