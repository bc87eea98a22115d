' Lets scripts navigate from a chart group to its DropLines object. The MEF-exported resolver
' registers one action. That action accepts an access only when the previous result is an
' ExcelChartGroupType. It then reads DropLines from the underlying object and returns it typed as
' ExcelDropLinesType, so later accesses act on the drop lines object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.engine

<Export(GetType(IElementResolver))>
Public Class DropLinesResolver
	Inherits AbstractExcelResolver

	Public Sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_chartgroup_droplines(0)
		_actions.Add(a1)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "DropLines"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelChartGroupType.ID
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' The result is a drop lines object rather than a scalar, so resolvers for
			' ExcelDropLinesType can continue the chain from it.
			Return ExcelDropLinesType.ID
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.droplines"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "droplines"
		End Get
	End Property

	Public Class action_chartgroup_droplines
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("chartgroup", attributes, ExcelChartGroupType.ID, ExcelDropLinesType.ID)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Claims the access only when the previous result is exactly ExcelChartGroupType.ID.
			If accessor.prev.result.TypeId = ExcelChartGroupType.ID Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Execute has no isSettingValue branch; every access reads the property.
			Dim result = accessor.prev.result.Obj

			Dim val = result.[DropLines]
			' Wrapping the value with ExcelDropLinesType.Result gives it the type ID that later
			' CanHandle checks compare against.
			accessor.result = ExcelDropLinesType.Result(val)
			accessor.resolved = True

			Return accessor.result
		End Function
	End Class

End Class
