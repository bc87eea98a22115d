' Reads or sets the Tag text of a pivot table. One action is registered; CanHandle requires the
' previous result to carry the pivot table type id, and Execute branches on
' accessor.isSettingValue. Writes take the script string, pass it through
' ScriptUtils.UndoubleQuotes and assign it, leaving the pivot table as the result. Reads convert
' Tag with CStr and return it as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel Tag resolver, subject type: ExcelPivotTableType, result type: StringType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TagResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' No parameters are declared; the new text for an assignment comes through accessor.value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Tag : parameter:
        _actions.Add(New action_pivottable_tag(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Tag"
        End Get
    End Property

    ''' <summary>
    ''' Tag property: subject type is ExcelPivotTableType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Tag property: result type is StringType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'stringtype
            Return StringType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tag"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tag"
        End Get
    End Property

    ' Tag action: pivottable.tag
    Public Class action_pivottable_tag
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' StrVal is read directly here, whereas the TableStyle resolvers run AnyVal
                ' through CStr first.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim prev_result_obj = accessor.prev.result.Obj
                prev_result_obj.Tag = value
                ' After the assignment the pivot table remains the accessor result, not the string
                ' that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim prev_result_obj = accessor.prev.result.Obj
                Dim result_obj = prev_result_obj.Tag
                ' CStr turns the value read from the pivot table into a .NET String before
                ' StringType.Result wraps it.
                accessor.result = StringType.Result(CStr(result_obj))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function ' Execute
    End Class

End Class
