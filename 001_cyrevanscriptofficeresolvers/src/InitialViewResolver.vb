' Gets or sets InitialView on an Office file dialog through one MEF-exported action. A read wraps
' the dialog's current view in the file dialog view type. A write assigns a string built from the
' script value. Like InitialFileName, a write leaves the dialog itself as the step's result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
Public Class InitialViewResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
    Dim action As action_filedialog_initialview
    action = New action_filedialog_initialview(Nothing)
    _actions.Add(action)
End Sub

Public Overrides ReadOnly Property Name() As String
    Get
        Return "InitialView"
    End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
        Return OfficeFileDialogType.Id
    End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
        Return OfficeMsoFileDialogViewType.Id
    End Get
End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "office.initialview"
    End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
    Get
        Return "initialview"
    End Get
End Property

Public Class action_filedialog_initialview
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        ' Result type is the file dialog view type rather than a plain integer or string, so reads
        ' come back as that type.
        MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, OfficeMsoFileDialogViewType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        If accessor.isSettingValue Then
            ' Unlike InitialFileName, the value is taken from AnyVal and converted with CStr
            ' before ScriptUtils.UndoubleQuotes, so non-string script values are accepted here.
            Dim sValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
            ' get pointer to subject
            Dim subject = accessor.prev.result.Obj
            ' set value to subject
            subject.InitialView = sValue
            ' store any
            accessor.result = accessor.prev.result
            ' notify framework that resolver is resolved
            accessor.resolved = True
        Else
            ' get pointer to subject
            Dim subject = accessor.prev.result.Obj
            ' read value from subject
            Dim sValue As Object = subject.InitialView
            ' convert any value to result value
            accessor.result = OfficeMsoFileDialogViewType.Result(sValue)
            ' The read value is passed to OfficeMsoFileDialogViewType.Result as read, with no
            ' CStr, unlike the file-name getter.
            accessor.resolved = True
        End If
        Return accessor.result
    End Function

End Class ' action_filedialog_initialview
End Class
