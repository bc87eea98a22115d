' Exposes the Excel4MacroSheets collection of an Excel application or workbook as an
' ExcelSheetsType result, exported as an IElementResolver on the collection resolver base. It
' registers two parameterless actions, one for the application and one for the workbook. Each
' action checks that the previous step's result type id equals its own subject id. It then reads
' Excel4MacroSheets from that result's object and stores the wrapped collection on the accessor as
' resolved. Assignment is not handled, since Execute never tests isSettingValue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class Excel4MacroSheetsResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The application action is added before the workbook action. The two subject checks are
    ''' disjoint, so the order only affects which CanHandle is tried first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_application_excel4macrosheets = New action_application_excel4macrosheets(Nothing)

        _actions.Add(action)

        Dim action2 As action_workbook_excel4macrosheets = New action_workbook_excel4macrosheets(Nothing)

        _actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel4MacroSheets"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists the same two subjects the actions test, joined by a comma. Any new subject
            ' also needs its own action.
            Return ExcelApplicationType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelSheetsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.excel4macrosheets"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "excel4macrosheets"
        End Get
    End Property

    Public Class action_application_excel4macrosheets
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for an Excel application result.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            ' Whatever the object returns is passed to ExcelSheetsType.Result without any check.
            Dim result = excelObj.Excel4MacroSheets

            accessor.result = ExcelSheetsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Public Class action_workbook_excel4macrosheets
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a workbook result; Execute mirrors the application action.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelObj = accessor.prev.result.Obj

            Dim result = excelObj.Excel4MacroSheets

            accessor.result = ExcelSheetsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

End Class
