' Gets or sets the Colors member of a workbook, and is exported via MEF as an IElementResolver.
' One action is registered with an Index parameter. Execute branches twice: first on whether a
' value is being set, then on how many parameters the accessor carries. With no parameters the
' whole Colors value is read or assigned; with one, the parsed parameter indexes into Colors.
' Results use the generic ObjectType id rather than an Excel-specific type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColorsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_workbook_colors As New action_workbook_colors(Nothing)
        ' Index is typed as ObjectType and is attached to the action before the action is added to
        ' _actions.
        Dim param As New ElementResolverParameter("Index", cyrevan.script.common.ObjectType.Id, False)
        action_workbook_colors.Add(param)
        _actions.Add(action_workbook_colors)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Colors"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.colors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "colors"
        End Get
    End Property
    Public Class action_workbook_colors
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.common.ObjectType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                Dim strparam_value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                ' If neither Has0Params nor Has1Params is true, no branch runs, resolved is left
                ' untouched and whatever accessor.result already holds is returned.
                If accessor.Has0Params Then
                    Dim prev_obj = accessor.prev.result.Obj
                    prev_obj.Colors = strparam_value
                    ' Writes yield the workbook again rather than the assigned colors.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                ElseIf accessor.Has1Params Then
                    Dim prev_obj = accessor.prev.result.Obj
                    ' param1 is parsed from the accessor before indexing; for example, a script
                    ' Colors(3) becomes Colors(param1) on the workbook, using the parsed value.
                    Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    prev_obj.Colors(param1) = strparam_value
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End If
            Else
                If accessor.Has0Params Then
                    Dim prev_obj = accessor.prev.result.Obj
                    Dim obj = prev_obj.Colors
                    accessor.result = cyrevan.script.common.ObjectType.Result(obj)
                    accessor.resolved = True
                ElseIf accessor.Has1Params Then
                    Dim prev_obj = accessor.prev.result.Obj
                    Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    ' On an indexed read, only the entry at param1 is wrapped, not the whole
                    ' Colors value.
                    Dim obj = prev_obj.Colors(param1)
                    accessor.result = cyrevan.script.common.ObjectType.Result(obj)
                    accessor.resolved = True
                End If
            End If
            Return accessor.result

        End Function
    End Class
End Class
