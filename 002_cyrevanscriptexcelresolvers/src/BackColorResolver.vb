' Lets scripts read or assign BackColor on fill-format and line-format objects. Two actions are
' registered, one for each subject type, and SubjectTypeIds lists both ids joined by a comma. Each
' action checks that the previous step's result has its own type id. On assignment it writes the
' unquoted script value late-bound and keeps the subject as the result. On a read it wraps the
' returned object with the color-format type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class BackColorResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The fill-format and line-format actions test different type ids, so for any given
        ' subject at most one of them accepts.
        Dim a As action_fillformat_backcolor = New action_fillformat_backcolor(0)
        _actions.Add(a)
        Dim b As action_lineformat_backcolor = New action_lineformat_backcolor(0)
        _actions.Add(b)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BackColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The comma-joined string covers both subject types, matching the two registered
            ' actions.
            Return ExcelFillFormatType.Id & "," & ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelColorFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.backcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "backcolor"
        End Get
    End Property

    Public Class action_fillformat_backcolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is color format for both actions, because BackColor returns a color
            ' object for either subject.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, ExcelColorFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFillFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment, AnyVal has its surrounding double quotes removed. The resulting
                ' string is handed to the late-bound BackColor setter, which does any conversion
                ' at run time.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.BackColor = v
                ' After a write the result stays the fill-format object, so any step chained after
                ' the assignment continues on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                Dim ar0 As Object = o0.BackColor
                ' On a read, the COM object returned by BackColor is tagged as a color format, so
                ' following steps can act on the color object.
                accessor.result = ExcelColorFormatType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_lineformat_backcolor
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, ExcelColorFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same flow as the fill-format action; only the subject type that CanHandle accepts is
        ''' different.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.BackColor = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o0 As Object = accessor.prev.result.Obj
                Dim ar0 As Object = o0.BackColor
                accessor.result = ExcelColorFormatType.Result(ar0)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
