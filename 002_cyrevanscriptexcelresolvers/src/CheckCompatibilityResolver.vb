' Maps the script property CheckCompatibility onto an Excel workbook, for both reading and
' writing. The single action registered in InitializeMetadata takes no parameters. CanHandle
' chooses it only when the preceding element produced a workbook. Execute checks whether the
' accessor is assigning a value: an assignment writes the flag and leaves the workbook as the
' result, while a read wraps the current flag in a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckCompatibilityResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_workbook_checkcompatibility(0)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckCompatibility"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.checkcompatibility"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckCompatibilityResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkcompatibility"
        End Get
    End Property

    Public Class action_workbook_checkcompatibility
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the type id of the previous result; the resolver, scope and
        ''' context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.Result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the incoming boolean goes through UndoubleQuotes before it is written.
            ' The result stays the workbook, not the assigned value, so a chain continues on the
            ' workbook.
            If accessor.isSettingValue Then
                Dim param0 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.Result.Obj
                subject.CheckCompatibility = param0
                accessor.Result = accessor.prev.Result
                accessor.Resolved = True
            Else
                Dim subject = accessor.prev.Result.Obj
                ' A read yields a BooleanType result, matching ResultTypeIds, so the next element
                ' sees a boolean rather than the workbook.
                Dim value = subject.CheckCompatibility
                accessor.Result = BooleanType.Result(value)
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
