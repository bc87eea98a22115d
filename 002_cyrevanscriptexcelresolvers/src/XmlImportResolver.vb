' Exposes XmlImport on workbook values to the script engine, exported through MEF as an
' IElementResolver. InitializeMetadata declares four parameters on one action: Url as a String,
' ImportMap as an Excel XML map, and Overwrite and Destination as Objects. When the previous
' element is a workbook, Execute parses two to four accessor parameters, passes them by position
' to a late-bound XmlImport call on that workbook, and wraps the return as an XML import result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XmlImportResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_workbook_xmlimport(0)
		action.Add(New ElementResolverParameter("Url", StringType.Id, false))
		action.Add(New ElementResolverParameter("ImportMap", ExcelXmlMapType.Id, false))
		action.Add(New ElementResolverParameter("Overwrite", ObjectType.Id, false))
		action.Add(New ElementResolverParameter("Destination", ObjectType.Id, false))
		_actions.Add(action)
	End Sub

	Public Class action_workbook_xmlimport
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlXmlImportResultType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Url and ImportMap are both required; a single argument, like none or more than four,
			' matches no branch, so nothing is called and accessor.result is returned unchanged.
			If accessor.Has2Params Then

				Dim act As Object = accessor.prev.result.Obj
				' Parameters are parsed one by one through ScriptUtils.ParseAccessorParam and keep
				' their declared order, so p2 always lands in the ImportMap position.
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

				Dim ret As Object = act.XmlImport(p1, p2)
				accessor.result = ExcelXlXmlImportResultType.Result(ret)
				accessor.resolved = True
			ElseIf accessor.Has3Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

				' Here Overwrite is supplied and Destination is left out of the call.
				Dim ret As Object = act.XmlImport(p1, p2, p3)
				accessor.result = ExcelXlXmlImportResultType.Result(ret)
				accessor.resolved = True
			ElseIf accessor.Has4Params Then

				Dim act As Object = accessor.prev.result.Obj
				Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

				' Only this branch passes Destination, as the fourth positional argument after
				' Overwrite.
				Dim ret As Object = act.XmlImport(p1, p2, p3, p4)
				accessor.result = ExcelXlXmlImportResultType.Result(ret)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function

	End Class

	Public Overrides ReadOnly Property Name As String
		Get
			Return "XmlImport"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlXmlImportResultType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xmlimport"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xmlimport"
		End Get
	End Property
End Class
