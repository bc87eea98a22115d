' Gives the script resolver chain a Worksheets step from either an Excel application or a
' workbook. Two nested actions are registered, and each one accepts only its own subject type id.
' Both read the Worksheets property from the previous result's object and wrap it as a
' sheets-typed result. SubjectTypeIds lists both subject ids as a comma-joined string, one for
' each action. Like WorkbooksResolver, the class derives from AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Worksheets Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WorksheetsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' [Collection] worksheets
        Dim application_worksheets = New action_application_worksheets(0)
        ' Handles the case where the previous result is an application.
        _actions.Add(application_worksheets)
        ' [Collection] worksheets
        Dim workbook_worksheets = New action_workbook_worksheets(0)
        ' Handles the case where the previous result is a workbook. The two CanHandle checks test
        ' different ids, so the previous result's type decides which action runs.
        _actions.Add(workbook_worksheets)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Worksheets"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list with one id per registered action, in the same order the actions
            ' were added.
            Return ExcelApplicationType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions produce this same sheets type, so only one result id is listed.
            Return ExcelSheetsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.worksheets"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "worksheets"
        End Get
    End Property

    ''' <summary>Represents the Worksheets Application Resolver Action.<para/></summary>
    Public Class action_application_worksheets
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' A late-bound read of Worksheets on the application object.
            Dim result = obj.Worksheets
            accessor.result = ExcelSheetsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>Represents the Worksheets Workbook Resolver Action.<para/></summary>
    Public Class action_workbook_worksheets
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same result type as the application action; only the accepted subject type differs.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The body is identical to the application action; only the CanHandle gate differs.
            Dim result = obj.Worksheets
            accessor.result = ExcelSheetsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
