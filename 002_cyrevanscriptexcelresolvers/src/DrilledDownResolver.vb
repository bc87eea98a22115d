' Lets scripts read or set DrilledDown on pivot fields and pivot items. The resolver is exported
' through MEF as an IElementResolver, and InitializeMetadata adds one action per subject type to
' the inherited _actions list. For each access, the action whose CanHandle matches the previous
' result's TypeId runs Execute. Execute works on the object that result holds, and it branches on
' accessor.isSettingValue to write the property or to return its current value as a Boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DrilledDownResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		' Each action is constructed with 0 as its ResolverActionAttributes argument; the
		' pivot-field action is added first.
		Dim a1 As New action_pivotfield_drilleddown(0)
		_actions.Add(a1)

		Dim a2 As New action_pivotitem_drilleddown(0)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DrilledDown"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Comma-joined subject list; each ID here has a matching action in InitializeMetadata.
			Return ExcelPivotFieldType.ID & "," & ExcelPivotItemType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return BooleanType.ID
		End Get
	End Property

	''' <summary>
	''' Shared so the identifier is available without an instance; TypeId returns it unchanged.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.drilleddown"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "drilleddown"
		End Get
	End Property

	Public Class action_pivotfield_drilleddown
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Claims the access only when the previous result's TypeId is exactly
			' ExcelPivotFieldType.ID.
			If accessor.prev.result.TypeId = ExcelPivotFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The assigned value is taken from BooleanVal and run through UndoubleQuotes, then
				' stored as a String before the property is set.
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				result.[DrilledDown] = val
				' On a set, the pivot field stays the accessor's result, so the expression
				' evaluates to the subject rather than to the new value.
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DrilledDown]
				' On a get, the current DrilledDown value becomes a Boolean result, replacing the
				' subject.
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

	Public Class action_pivotitem_drilleddown
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotitem", attributes, ExcelPivotItemType.ID, BooleanType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Pivot-item counterpart of the pivot-field check, matched on ExcelPivotItemType.ID.
			If accessor.prev.result.TypeId = ExcelPivotItemType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim result = accessor.prev.result.Obj

				' Same write as in the pivot-field action, performed on the pivot item and keeping
				' the item as the result.
				result.[DrilledDown] = val
				accessor.result = accessor.prev.result

				accessor.resolved = True
			Else
				Dim result = accessor.prev.result.Obj

				Dim val = result.[DrilledDown]
				accessor.result = BooleanType.Result(val)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

End Class
