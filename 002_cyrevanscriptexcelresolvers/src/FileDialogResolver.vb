' Obtains a file dialog from the Excel application object for a given dialog type and returns it
' tagged with the Office file-dialog type id. The Office namespace is imported because the result
' type and the parameter type are both defined there. InitializeMetadata registers a single action
' with one declared parameter, fileDialogType. Its Execute makes one late-bound call and returns
' the dialog.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class FileDialogResolver
    Inherits AbstractExcelResolver

    Public Class action_application_filedialog
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeFileDialogType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            ' Execute has no parameter-count check and no setter branch. It reads param1
            ' unconditionally, which lines up with the single parameter declared in
            ' InitializeMetadata.
            Dim oo1 As Object = accessor.prev.result.Obj
            Dim fileDialogType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim oo11 As Object = oo1.FileDialog(fileDialogType)
            ' The result carries an Office type id rather than an Excel one. Any following element
            ' whose CanHandle compares prev.result.TypeId must therefore match
            ' OfficeFileDialogType.Id.
            accessor.result = OfficeFileDialogType.Result(oo11)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oo1 As New action_application_filedialog(Nothing)
        ' The parameter is declared with the MsoFileDialogType id, but Execute passes the
        ' ParseAccessorParam output straight to FileDialog.
        Dim fileDialogType As New ElementResolverParameter("fileDialogType", OfficeMsoFileDialogTypeType.Id, False)
        oo1.Add(fileDialogType)
        _actions.Add(oo1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FileDialog"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filedialog"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filedialog"
        End Get
    End Property
End Class
