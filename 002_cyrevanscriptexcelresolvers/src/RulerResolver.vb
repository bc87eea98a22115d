' Two resolvers are exported through MEF as IElementResolver, and each registers a single action
' in InitializeMetadata. Each action accepts a step only when the previous accessor's result
' carries a specific type id. Its Execute method then reads the previous object and calls a member
' on it. It stores the wrapped result on the accessor and marks the accessor resolved.
' RulerResolver maps a text frame to its ruler. RunAutoMacrosResolver calls RunAutoMacros on a
' workbook with one parsed argument and yields an empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class RulerResolver
	Inherits AbstractExcelResolver

	' textframe2
	Public Class action_textframe2_ruler
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeRuler2Type.Id)
		End Sub

		''' <summary>
		''' The check looks only at the type id of the previous step's result, so this action can
		''' never start a chain.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			' 此动作必须是直接跟在另外一个属性之后
			If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
				Return True
			End If

			Return False

		End Function

		''' <summary>
		''' Execute assumes CanHandle already passed, so prev.result.Obj is the text frame that
		''' exposes Ruler.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			'获取前面的结果
			Dim prevResult = accessor.prev.result.Obj

			' 获取结果
			Dim result = prevResult.Ruler

			' 返回
			accessor.result = OfficeRuler2Type.Result(result)
			' Both result and resolved are set before returning, so the accessor already holds the
			' outcome that Execute returns.
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class

	''' <summary>
	''' 常量
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' This is the only action, so the resolver handles nothing except text frame subjects.
		Dim action = New action_textframe2_ruler(ResolverActionAttributes.None)
		Me._actions.Add(action)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Ruler"
		End Get
	End Property

	''' <summary>
	''' Keep this and ResultTypeIds equal to the ids passed to the action constructor.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelTextFrame2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeRuler2Type.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.ruler"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "ruler"
		End Get
	End Property
End Class

<Export(GetType(IElementResolver))>
Public Class RunAutoMacrosResolver
	Inherits AbstractExcelResolver

	' workbook
	Public Class action_workbook_runautomacros
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

			' 此动作必须是直接跟在另外一个属性之后
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If

			Return False

		End Function

		''' <summary>
		''' The workbook call returns nothing useful here, so EmptyType is used and no later step
		''' can use its value.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

			'获取前面的结果
			Dim prevResult = accessor.prev.result.Obj

			' 获取参数
			Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

			' 获取结果
			prevResult.RunAutoMacros(param1)

			' 返回
			accessor.result = EmptyType.Result()
			accessor.resolved = True
			Return accessor.result

		End Function

	End Class


	''' <summary>
	''' 常量
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim action As New action_workbook_runautomacros(ResolverActionAttributes.None)
		' The parameter named Which reaches Execute as accessor.param1 and is parsed there before
		' use.
		action.Add(New ElementResolverParameter("Which", ExcelXlRunAutoMacroType.Id, False))
		Me._actions.Add(action)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "RunAutoMacros"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return EmptyType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.runautomacros"
		End Get
	End Property

	''' <summary>
	''' TypeId returns the shared Id, so instance and static lookups match.
	''' </summary>
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "runautomacros"
		End Get
	End Property
End Class
