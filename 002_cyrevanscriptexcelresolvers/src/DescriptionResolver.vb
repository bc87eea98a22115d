' Reads, and in one case writes, the Description text of two kinds of Excel objects: pivot filters
' and workbook connections. Each object type gets its own action, and each CanHandle accepts only
' the matching type id from the previous step, so the two never compete for the same subject. The
' pivot-filter action is read-only. The workbook-connection action branches on isSettingValue to
' either assign new text or read the current text, and both actions report text through
' StringType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DescriptionResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfilter_description As New action_pivotfilter_description(0)
        _actions.Add(action_pivotfilter_description)
        Dim action_workbookconnection_description As New action_workbookconnection_description(0)
        _actions.Add(action_workbookconnection_description)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Description"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject list joins the two types with a comma in the order the actions are
            ' registered; the result list has a single entry because both actions produce strings.
            Return ExcelPivotFilterType.Id + "," + _
                ExcelWorkbookConnectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.description"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "description"
        End Get
    End Property

    Public Class action_pivotfilter_description
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim av = accessor.prev.result.Obj
            Dim ax = av.Description
            ' CStr turns the value into a String before wrapping it; this action has no setter
            ' branch, so a value supplied for assignment is not applied.
            accessor.result = StringType.Result(CStr(ax))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Public Class action_workbookconnection_description
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim av = accessor.prev.result.Obj
                ' Writes take the accessor's string value and pass it through
                ' ScriptUtils.UndoubleQuotes before assigning it to the connection.
                Dim ax = accessor.value.StrVal
                ax = ScriptUtils.UndoubleQuotes(ax)
                av.Description = ax
                ' The connection itself becomes the step's result, so the setter evaluates to the
                ' object it changed rather than to the text.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim av = accessor.prev.result.Obj
                Dim ax = av.Description
                ' The getter converts with CStr just as the pivot-filter action does, so both
                ' subjects return their results in the same form.
                accessor.result = StringType.Result(CStr(ax))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
