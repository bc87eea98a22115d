' Exposes a script-level SetLastPriority operation for seven kinds of Excel conditional-format
' elements. A composition container finds the resolver through its export, and InitializeMetadata
' fills the inherited _actions list with one nested action per subject type. When a script step
' follows an element, each action's CanHandle compares the previous step's result type with the
' type id that action handles. The matching action's Execute calls SetLastPriority on the wrapped
' object, then sets the accessor to EmptyType.Result and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract can pick it up without a direct reference to this
''' class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SetLastPriorityResolver
	Inherits AbstractExcelResolver

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SetLastPriority"
		End Get
	End Property

	''' <summary>
	''' Joins the seven subject type ids with commas and no spaces, in the same order as the actions
	''' registered in InitializeMetadata.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelAboveAverageType.Id + "," + _
				ExcelColorScaleType.Id + "," + _
				ExcelDatabarType.Id + "," + _
				ExcelFormatConditionType.Id + "," + _
				ExcelIconSetConditionType.Id + "," + _
				ExcelTop10Type.Id + "," + _
				ExcelUniqueValuesType.Id
		End Get
	End Property

	''' <summary>
	''' A single id, because every action here yields the empty type rather than a value.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns the same string, so the
    ''' static and instance values always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.setlastpriority"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setlastpriority"
        End Get
    End Property

    ''' <summary>
    ''' Registers seven actions, one per subject type, none with parameters; each is built with an
    ''' attributes value of 0 and added to the inherited _actions list. A new subject type needs an
    ''' entry both here and in SubjectTypeIds for the two to stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_aboveaverage_setlastpriority(0)
		_actions.Add(act0)
        Dim act1 As New action_colorscale_setlastpriority(0)
		_actions.Add(act1)
        Dim act2 As New action_databar_setlastpriority(0)
		_actions.Add(act2)
        Dim act3 As New action_formatcondition_setlastpriority(0)
		_actions.Add(act3)
        Dim act4 As New action_iconsetcondition_setlastpriority(0)
		_actions.Add(act4)
        Dim act5 As New action_top10_setlastpriority(0)
		_actions.Add(act5)
        Dim act6 As New action_uniquevalues_setlastpriority(0)
		_actions.Add(act6)
	End Sub

	''' <summary>
	''' Handles SetLastPriority when the preceding element is an above-average condition. The other
	''' six nested classes repeat this shape and differ only in their label and the type id they
	''' test.
	''' </summary>
	Public Class action_aboveaverage_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the label, the caller's attributes, the subject type id this action accepts
			' and EmptyType.Id as its result type to ElementResolverAction.
			MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Selection depends only on the type id of the previous step's result; the resolver,
			' scope and context are not consulted. The check assumes that accessor.prev and its
			' result are present.
			If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Takes the element wrapped by the previous result and calls its SetLastPriority with
			' no arguments. An exception from that call propagates out of Execute before the
			' accessor is changed.
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        ' The accessor's result is replaced with EmptyType.Result and flagged as resolved, and
        ' that same value is returned to the caller.
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Same pattern as the above-average action, but it matches ExcelColorScaleType.Id.
	''' </summary>
	Public Class action_colorscale_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Databar variant: it matches ExcelDatabarType.Id and otherwise behaves like the above-average
	''' action.
	''' </summary>
	Public Class action_databar_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("databar", attributes, ExcelDatabarType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Format-condition variant, selected when the previous result's type id is
	''' ExcelFormatConditionType.Id.
	''' </summary>
	Public Class action_formatcondition_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Icon-set variant, selected by ExcelIconSetConditionType.Id.
	''' </summary>
	Public Class action_iconsetcondition_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Top-10 variant, selected by ExcelTop10Type.Id.
	''' </summary>
	Public Class action_top10_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("top10", attributes, ExcelTop10Type.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Unique-values variant, selected by ExcelUniqueValuesType.Id. It is the last of the seven
	''' actions registered in InitializeMetadata.
	''' </summary>
	Public Class action_uniquevalues_setlastpriority
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			obj.SetLastPriority()
        accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
		End Function
	End Class


End Class
