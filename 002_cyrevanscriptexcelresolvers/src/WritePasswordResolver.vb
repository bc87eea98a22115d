' Gets or sets the WritePassword property of an Excel workbook from the script resolver chain. The
' single action accepts only a previous result typed as a workbook. When setting, it takes the
' accessor's string value, passes it through UndoubleQuotes, assigns it, and resolves to the
' workbook so the chain can continue. When getting, it reads the property and wraps the value,
' converted with CStr, as a string result.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Write Password  Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WritePasswordResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' [Property, Get, Set] WritePassword
        Dim action_workbook_writepassword = New action_workbook_writepassword(0)
        ' This is the only action registered, so workbook is the single subject type.
        _actions.Add(action_workbook_writepassword)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WritePassword"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both the getter and the constructor use the string result type.
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.writepassword"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "writepassword"
        End Get
    End Property

    Public Class action_workbook_writepassword
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only workbook subjects pass; the set-or-get choice is left to Execute.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal is used directly, without the CStr step the WrapText setters apply, and
                ' UndoubleQuotes runs before the assignment.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.WritePassword = value
                ' After a set, the accessor resolves to the workbook rather than the assigned
                ' text.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.WritePassword
                ' CStr converts the late-bound return value to a string before it is wrapped as a
                ' string result.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
