' Resolves an Operator property for four Excel subject types: filter, format condition, icon
' criterion and validation. Each has its own nested action registered in InitializeMetadata. Every
' action's CanHandle compares the previous element's result type id with its own subject type,
' which selects the action for that subject. The filter and icon criterion actions both read and
' assign, while the format condition and validation actions only read. Filter reads are wrapped as
' the autofilter operator type, and the other three as integers.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OperatorResolver
    Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_filter_operator As New action_filter_operator(Nothing)
		_actions.Add(action_filter_operator)
		Dim action_formatcondition_operator As New action_formatcondition_operator(Nothing)
		_actions.Add(action_formatcondition_operator)
		Dim action_iconcriterion_operator As New action_iconcriterion_operator(Nothing)
		_actions.Add(action_iconcriterion_operator)
		Dim action_validation_operator As New action_validation_operator(Nothing)
		_actions.Add(action_validation_operator)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Operator"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' A comma-joined list of the four subject type ids, in the same order the actions are
			' registered.
			Return ExcelFilterType.Id + "," + ExcelFormatConditionType.Id + "," + ExcelIconCriterionType.Id + "," + ExcelValidationType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' Only two result types appear: the autofilter operator type for filters, and
			' IntegerType shared by the other three actions.
			Return ExcelXlAutoFilterOperatorType.Id + "," + IntegerType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.operator"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "operator"
		End Get
	End Property


	Class action_filter_operator
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("filter", attributes, ExcelFilterType.Id, ExcelXlAutoFilterOperatorType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelFilterType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' On assignment, AnyVal is passed through UndoubleQuotes before being stored on
			' Operator. The result is set to the previous result, so the chain continues on the
			' filter object rather than on the assigned value.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
				Dim obj = accessor.prev.result.Obj
				obj.Operator = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Operator
				accessor.result = ExcelXlAutoFilterOperatorType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Class action_formatcondition_operator
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelFormatConditionType.Id) Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' There is no set branch here: this always reads Operator and wraps it as an integer,
		''' whatever the accessor asks.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim result = obj.Operator
			accessor.result = IntegerType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Class action_iconcriterion_operator
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("iconcriterion", attributes, ExcelIconCriterionType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelIconCriterionType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' Assignment takes IntegerVal rather than AnyVal, still passes it through
			' UndoubleQuotes, and keeps the icon criterion as the result. Reads wrap Operator as
			' an integer.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
				Dim obj = accessor.prev.result.Obj
				obj.Operator = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.Operator
				accessor.result = IntegerType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Class action_validation_operator
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("validation", attributes, ExcelValidationType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelValidationType.Id) Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Like the format condition action, this only reads Operator and returns it as an integer,
		''' with no assignment path.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim result = obj.Operator
			accessor.result = IntegerType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
