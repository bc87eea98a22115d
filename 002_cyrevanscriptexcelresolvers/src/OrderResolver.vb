' Resolves an Order property for page setup, pivot filter, sort field and trendline objects, with
' one nested action per subject type, all registered in InitializeMetadata. Each action's
' CanHandle compares the previous element's result type id with its own subject type. Every
' Execute either assigns the incoming value to Order and keeps the subject as the result, or reads
' Order and wraps it. The wrapping type varies by subject: the order type for page setup, the sort
' order type for sort fields, and integers for pivot filters and trendlines.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OrderResolver
    Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pagesetup_order As New action_pagesetup_order(Nothing)
		_actions.Add(action_pagesetup_order)
		Dim action_pivotfilter_order As New action_pivotfilter_order(Nothing)
		_actions.Add(action_pivotfilter_order)
		Dim action_sortfield_order As New action_sortfield_order(Nothing)
		_actions.Add(action_sortfield_order)
		Dim action_trendline_order As New action_trendline_order(Nothing)
		_actions.Add(action_trendline_order)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Order"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Subject ids are listed in the same order as the actions are added in
			' InitializeMetadata.
			Return ExcelPageSetupType.Id + "," + ExcelPivotFilterType.Id + "," + ExcelSortFieldType.Id + "," + ExcelTrendlineType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Three result types cover four actions because the pivot filter and trendline actions
			' both return IntegerType.
			Return ExcelXlOrderType.Id + "," + IntegerType.Id + "," + ExcelXlSortOrderType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.order"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "order"
		End Get
	End Property


	Class action_pagesetup_order
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelXlOrderType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' Page setup assignment reads AnyVal, passes it through UndoubleQuotes and stores it
			' on Order. The returned result is the page setup itself, so a set does not yield the
			' new value.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.Order = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Order
				accessor.result = ExcelXlOrderType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Class action_pivotfilter_order
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelPivotFilterType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' Pivot filter assignment takes IntegerVal instead of AnyVal, and reads are
				' wrapped as plain integers rather than an order type.
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.Order = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Order
				accessor.result = IntegerType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Class action_sortfield_order
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelXlSortOrderType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelSortFieldType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' Uses the same write path as page setup, with AnyVal. Reads are wrapped as the sort
			' order type, which differs from the order type used for page setup.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.Order = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Order
				accessor.result = ExcelXlSortOrderType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Class action_trendline_order
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("trendline", attributes, ExcelTrendlineType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelTrendlineType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' Trendline follows the pivot filter pattern: IntegerVal on write, IntegerType on
			' read, and the trendline result passed on after a write.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.Order = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Order
				accessor.result = IntegerType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
