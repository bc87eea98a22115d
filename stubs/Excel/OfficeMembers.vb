' Stand-in for Excel (no Excel, no COM on these machines): the members by which Excel's
' application, workbooks and sheets hand out the Office objects. Each object is made once and
' kept, so what is set on it is read back.
Namespace Excel

    Partial Public Class Application
        Private _commandBars As CommandBars

        Public ReadOnly Property CommandBars As CommandBars
            Get
                If _commandBars Is Nothing Then
                    _commandBars = New CommandBars(Me, "Worksheet Menu Bar", "Standard", "Formatting")
                    _commandBars.Item("Standard").Controls.Add(1, 3).Caption = "&Save"
                End If
                Return _commandBars
            End Get
        End Property

        Public ReadOnly Property COMAddIns As New COMAddIns("ScriptHost.Connect")
        Public ReadOnly Property Assistance As New IAssistance()
        Public ReadOnly Property NewWorkbook As New NewFile()
        Public ReadOnly Property LanguageSettings As New LanguageSettings()
        Public ReadOnly Property DefaultWebOptions As New DefaultWebOptions()

        ''' <summary>
        ''' fileDialogType is ignored here, while in Office the type decides open, save, file-picker
        ''' or folder-picker behaviour.
        ''' </summary>
        Public Function FileDialog(fileDialogType As Object) As FileDialog
            Return New FileDialog()
        End Function
    End Class

    Partial Public Class Workbook
        Public ReadOnly Property CustomXMLParts As New CustomXMLParts()
        Public ReadOnly Property Theme As New OfficeTheme()
        ''' <summary>
        ''' Only five built-in properties exist here, so names Excel also has, such as Last Author,
        ''' throw.
        ''' </summary>
        Public ReadOnly Property BuiltinDocumentProperties As New DocumentProperties("Title", "Subject", "Author", "Keywords", "Comments")
        Public ReadOnly Property ContentTypeProperties As New MetaProperties()
        Public ReadOnly Property DocumentInspectors As New DocumentInspectors("Comments and Annotations", "Document Properties and Personal Information")
        Public ReadOnly Property Signatures As New SignatureSet()
        Public ReadOnly Property Permission As New Permission()
        Public ReadOnly Property SharedWorkspace As New SharedWorkspace()
        Public ReadOnly Property Sync As New Sync()
        Public ReadOnly Property SmartDocument As New SmartDocument()

        Public Function GetWorkflowTasks() As WorkflowTasks
            Return New WorkflowTasks()
        End Function
    End Class

    Partial Public Class Worksheet
        Private _mailEnvelope As MsoEnvelope

        Public ReadOnly Property Shapes As New Shapes()

        Public ReadOnly Property MailEnvelope As MsoEnvelope
            Get
                If _mailEnvelope Is Nothing Then _mailEnvelope = New MsoEnvelope(Application)
                Return _mailEnvelope
            End Get
        End Property
    End Class

End Namespace
