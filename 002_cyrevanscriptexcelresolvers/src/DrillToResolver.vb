' Adds a DrillTo call to pivot-field and pivot-item subjects in the script engine. The resolver is
' exported via MEF and registers two actions in InitializeMetadata, each declaring one String
' parameter named Field. When the previous result's TypeId matches an action's subject type,
' Execute parses the accessor's first parameter and invokes DrillTo on the underlying object. The
' access then yields an empty result rather than a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DrillToResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_pivotfield_drillto(0)
		' Declares the single String parameter, Field, which Execute later reads from
		' accessor.param1.
		a1.Add(New ElementResolverParameter("Field", StringType.ID, False))
		_actions.Add(a1)

		Dim a2 As New action_pivotitem_drillto(0)
		a2.Add(New ElementResolverParameter("Field", StringType.ID, False))
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DrillTo"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Subjects are pivot fields and pivot items, matching the two registered actions.
			Return ExcelPivotFieldType.ID & "," & ExcelPivotItemType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result type is Empty because DrillTo is invoked for its effect and produces no
			' value for the script.
			Return EmptyType.ID
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.drillto"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "drillto"
		End Get
	End Property

	Public Class action_pivotfield_drillto
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotfield", attributes, ExcelPivotFieldType.ID, EmptyType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotFieldType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' There is no setter branch here: every access, whether or not a value is being set,
			' calls DrillTo.
			Dim result = accessor.prev.result.Obj
			' ParseAccessorParam converts the raw first parameter into the argument that is passed
			' to DrillTo.
			Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

			result.[DrillTo](param1)
			' EmptyType.Result replaces the subject, so the pivot field is not carried forward as
			' the accessor's result.
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Public Class action_pivotitem_drillto
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotitem", attributes, ExcelPivotItemType.ID, EmptyType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelPivotItemType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Same as the pivot-field action, but claimed only when the previous result is
			' ExcelPivotItemType.ID.
			Dim result = accessor.prev.result.Obj
			Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

			result.[DrillTo](param1)
			accessor.result = EmptyType.Result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
