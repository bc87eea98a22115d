''' <summary>
''' Maps the Workbook CreateBackup call into the script engine, with a boolean as the result.
''' InitializeMetadata registers one action that declares no parameters. CanHandle accepts the
''' element only when the previous result is an Excel workbook, and Execute calls CreateBackup on
''' that workbook object and stores the wrapped return value on the accessor.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class CreateBackupResolver
    Inherits AbstractExcelResolver

    ' instance usage:
    ' objwb.CreateBackup
    ' cls præfix name usage:
    ' excel.createbackup() fra Workbook
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so the action describes a bare call with no arguments.
        Dim aoc As New action_workbook_createbackup(0)
        _actions.Add(aoc)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CreateBackup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.createbackup"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CreateBackupResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createbackup"
        End Get
    End Property

    Public Class action_workbook_createbackup
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Uses the "workbook" label together with the workbook and boolean type ids, matching
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim vobj = accessor.prev.result.Obj
            ' Workbook.CreateBackup
            Dim ret_value = vobj.CreateBackup()
            ' The return value goes into BooleanType.Result, and resolved is set to True so the
            ' accessor counts as handled. Any parameters on the accessor are never read.
            accessor.result = common.BooleanType.Result(ret_value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
