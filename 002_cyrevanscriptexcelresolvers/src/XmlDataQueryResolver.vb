' Exposes XmlDataQuery on worksheet values to the script engine, exported through MEF as an
' IElementResolver, and returns the outcome as an Excel range. InitializeMetadata declares XPath
' as a String and SelectionNamespaces and Map as Objects on one action. Execution checks that the
' previous element is a worksheet, parses one to three accessor parameters, passes them by
' position to a late-bound XmlDataQuery call, and stores the wrapped range in the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XmlDataQueryResolver
	Inherits AbstractExcelCollectionResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_worksheet_xmldataquery(0)
		action.Add(New ElementResolverParameter("XPath", StringType.Id, false))
		action.Add(New ElementResolverParameter("SelectionNamespaces", ObjectType.Id, false))
		action.Add(New ElementResolverParameter("Map", ObjectType.Id, false))
		_actions.Add(action)
	End Sub

	Public Class action_worksheet_xmldataquery
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
		End Sub

		''' <summary>
		''' Accepts the accessor only when the preceding element resolved to a worksheet; that
		''' object becomes the target of the call in Execute.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' XPath alone, XPath with SelectionNamespaces, or all three arguments are accepted;
			' any other parameter count leaves the accessor untouched and returns its existing
			' result.
			If accessor.Has1Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

				Dim ret As Object = act.XmlDataQuery(p1)
				accessor.result = ExcelRangeType.Result(ret)
				accessor.resolved = True
			ElseIf accessor.Has2Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim ret As Object = act.XmlDataQuery(p1, p2)
				accessor.result = ExcelRangeType.Result(ret)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

				Dim ret As Object = act.XmlDataQuery(p1, p2, p3)
				' Every branch that runs ends with these same two steps, storing the wrapped range
				' and then setting resolved, before the shared return below.
				accessor.result = ExcelRangeType.Result(ret)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XmlDataQuery"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorksheetType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelRangeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xmldataquery"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xmldataquery"
		End Get
	End Property
End Class
