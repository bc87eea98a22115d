' Exposes a workbook's FileFormat to scripts as a value typed with the Excel XlFileFormat id. The
' single registered action accepts a preceding result whose TypeId is the workbook type. Unlike
' the resolvers here that have a setter branch, its Execute ignores isSettingValue, so it always
' performs a read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FileFormatResolver
    Inherits AbstractExcelResolver

    Public Class action_workbook_fileformat
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlFileFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            Dim oo1 As Object = accessor.prev.result.Obj
            ' FileFormat is fetched from the wrapped workbook by late binding at run time. The raw
            ' value is handed unchanged to ExcelXlFileFormatType.Result for wrapping.
            Dim I1 As Object = oo1.FileFormat
            accessor.result = ExcelXlFileFormatType.Result(I1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are declared, and Execute reads none.
        Dim oo1 As New action_workbook_fileformat(Nothing)

        _actions.Add(oo1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FileFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fileformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fileformat"
        End Get
    End Property
End Class
