' Gives scripts the Windows collection of either an Excel application or an Excel workbook. Unlike
' the single-value resolvers, it derives from AbstractExcelCollectionResolver, and its result type
' is the Excel windows collection type. InitializeMetadata registers one read-only action for each
' subject type. Each action's CanHandle matches the previous result's type id, and its Execute
' reads Windows from that object and wraps it.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WindowsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' The application action is added first and the workbook action second, in the same order
        ' as the ids in SubjectTypeIds.
        Dim action1 As New action_application_windows([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
        Dim action2 As New action_workbook_windows([ResolverActionAttributes].Readonly)
        Me._actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Windows"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids joined by a comma, one for each registered action.
            Return ExcelApplicationType.Id & "," & ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result type serves both actions, since both wrap through
            ' ExcelWindowsType.Result.
            Return ExcelWindowsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.windows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "windows"
        End Get
    End Property

    Public Class action_application_windows
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            ' Passes the lowercase subject name and the attributes, then the same subject id that
            ' CanHandle checks and the same result id that Execute wraps with.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWindowsType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.Windows

            ' The collection is wrapped as Windows returns it, without enumerating it here.
            accessor.result = ExcelWindowsType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_windows
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelWindowsType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a workbook subject passes this check; an application subject is matched by the
            ' other action instead.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.Windows

            accessor.result = ExcelWindowsType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
