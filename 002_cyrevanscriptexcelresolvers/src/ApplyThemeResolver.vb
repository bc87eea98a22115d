' Applies a theme file to an Excel workbook from a script. The single registered action declares
' one parameter named Filename of string type and matches when the previous result is a workbook.
' It parses the first accessor parameter, passes it to the workbook's late-bound ApplyTheme and
' returns an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ApplyThemeResolver
    Inherits AbstractExcelResolver

    Public Class action_workbook_applytheme
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the subject type is tested here; the parameter is not checked before Execute.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' ParseAccessorParam turns the raw first parameter into an Object that goes to
            ' ApplyTheme unchanged.
            Dim Filename As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj.ApplyTheme(Filename)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim actWorkbookApplyTheme As New action_workbook_applytheme(Nothing)
        ' The parameter is attached to the action before the action is added to _actions, so the
        ' list holds it fully described.
        Dim paramWorkbookApplyTheme0 As New ElementResolverParameter("Filename", StringType.Id, False)
        actWorkbookApplyTheme.Add(paramWorkbookApplyTheme0)
        _actions.Add(actWorkbookApplyTheme)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyTheme"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.applytheme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applytheme"
        End Get
    End Property

End Class
