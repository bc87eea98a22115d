' Returns a workbook's Research object to scripts. The class is exported through MEF as an
' IElementResolver and has one action on the workbook type, whose Execute reads the Research
' member late-bound. Unlike ReplyAll or ResetColors, the result is typed rather than empty, so a
' following element in the chain can act on the returned research object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ResearchResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Research"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the result id passed to the action's base constructor, so the metadata and the
    ''' runtime result agree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelResearchType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.research"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "research"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_research = New action_workbook_research(0)
        _actions.Add(action_workbook_research)
    End Sub
    Public Class action_workbook_research
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelResearchType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim wb As Object = accessor.prev.result.Obj
            Dim result = wb.Research
            ' ExcelResearchType.Result tags the raw object with the research type id; later
            ' CanHandle checks compare against that id, not against the object itself.
            accessor.result = ExcelResearchType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
