' Resolves an OpenXML step applied to an Excel workbooks object, producing an Excel workbook
' result. InitializeMetadata registers one nested action with three ordered parameters. When the
' previous element in the accessor chain produced a workbooks result, CanHandle accepts the step.
' Execute then parses one to three accessor parameters, calls OpenXML on the underlying object
' with that many arguments, and wraps the returned workbook. Option Strict Off permits late
' binding, which member calls on obj such as OpenXML may rely on.
Option Strict Off
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OpenXMLResolver
    Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_workbooks_openxml As New action_workbooks_openxml(Nothing)
		' Parameters are added in the order Filename, Stylesheets, LoadOption, which matches
		' param1, param2 and param3 as Execute reads them.
		Dim paramFilename As New ElementResolverParameter("Filename", StringType.Id, False)
		action_workbooks_openxml.Add(paramFilename)
		Dim paramStylesheets As New ElementResolverParameter("Stylesheets", ObjectType.Id, False)
		action_workbooks_openxml.Add(paramStylesheets)
		Dim paramLoadOption As New ElementResolverParameter("LoadOption", ObjectType.Id, False)
		action_workbooks_openxml.Add(paramLoadOption)
		' The action is built with Nothing for its attributes and is the only entry this resolver
		' adds to _actions.
		_actions.Add(action_workbooks_openxml)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "OpenXML"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbooksType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.openxml"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "openxml"
		End Get
	End Property


	Class action_workbooks_openxml
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelWorkbookType.Id)
		End Sub

		''' <summary>
		''' Accepts only when the previous element's result carries the workbooks type id; any other
		''' type id returns False.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelWorkbooksType.Id) Then
				Return True
			End If
			Return False
		End Function

		'action_workbooks_openxml(obj, filename, stylesheets, loadoption)
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' Branches on how many parameters the script supplied: one passes only the filename,
			' two adds stylesheets, and three adds the load option. Each value goes through
			' ParseAccessorParam before the OpenXML call.
			If accessor.Has1Params Then
				Dim obj = accessor.prev.result.Obj
				Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim wb = obj.OpenXML(filename)
				accessor.result = ExcelWorkbookType.Result(wb)
				accessor.resolved = True

			ElseIf accessor.Has2Params Then
				Dim obj = accessor.prev.result.Obj
				Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim stylesheets = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim wb = obj.OpenXML(filename, stylesheets)
				accessor.result = ExcelWorkbookType.Result(wb)
				accessor.resolved = True

			ElseIf accessor.Has3Params Then
				Dim obj = accessor.prev.result.Obj
				Dim filename = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim stylesheets = ScriptUtils.ParseAccessorParam(accessor.param2)
				Dim loadoption = ScriptUtils.ParseAccessorParam(accessor.param3)
				Dim wb = obj.OpenXML(filename, stylesheets, loadoption)
				accessor.result = ExcelWorkbookType.Result(wb)
				accessor.resolved = True

			End If
			' If no branch matched, neither result nor resolved is touched, and whatever
			' accessor.result already held is returned.
			Return accessor.result
		End Function
	End Class

End Class
