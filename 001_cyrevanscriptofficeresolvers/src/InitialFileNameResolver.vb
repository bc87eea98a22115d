' Gets or sets InitialFileName on an Office file dialog through one MEF-exported resolver with a
' single action. That action takes a step only when the previous result is a file dialog. Its
' Execute then branches on accessor.isSettingValue: it either writes a string to the dialog or
' reads the current value back as a string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
Public Class InitialFileNameResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
    Dim action As action_filedialog_initialfilename
    action = New action_filedialog_initialfilename(Nothing)
    _actions.Add(action)
End Sub

Public Overrides ReadOnly Property Name() As String
    Get
        Return "InitialFileName"
    End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
        Return OfficeFileDialogType.Id
    End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
        Return StringType.Id
    End Get
End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "office.initialfilename"
    End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
    Get
        Return "initialfilename"
    End Get
End Property

Public Class action_filedialog_initialfilename
    Inherits ElementResolverAction

    ''' <summary>
    ''' Subject is the file dialog type id and result is the string type id, so a read yields a
    ''' string.
    ''' </summary>
    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' Assignment branch: the value comes from accessor.value.StrVal and is passed through
        ' ScriptUtils.UndoubleQuotes before it is written to the dialog.
        If accessor.isSettingValue Then
            Dim sValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
            ' get pointer to subject
            Dim subject = accessor.prev.result.Obj
            ' set value to subject
            subject.InitialFileName = sValue
            ' store any
            accessor.result = accessor.prev.result
            ' notify framework that resolver is resolved
            accessor.resolved = True
        Else
            ' get pointer to subject
            Dim subject = accessor.prev.result.Obj
            ' read value from subject
            Dim sValue As Object = subject.InitialFileName
            ' convert any value to result value
            accessor.result = StringType.Result(CStr(sValue))
            ' Read branch: the value is forced to a string with CStr before StringType.Result
            ' wraps it.
            accessor.resolved = True
        End If
        ' After a set, the result is the previous step's result, the dialog itself, not the new
        ' file name; after a get it is the string result.
        Return accessor.result
    End Function

End Class ' action_filedialog_initialfilename
End Class
