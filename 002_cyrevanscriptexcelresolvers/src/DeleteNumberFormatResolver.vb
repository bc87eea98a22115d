' Gives scripts a DeleteNumberFormat element on an Excel workbook. It passes one string argument
' and gives back an empty result. InitializeMetadata registers a single action with one parameter
' named NumberFormat. The action accepts a step only when the previous result carries the workbook
' type id. Execute then parses the argument and makes the call through late binding on the wrapped
' workbook object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DeleteNumberFormatResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_workbook_deletenumberformat(Nothing)
        ' NumberFormat is declared as a string, and Execute reads it back through accessor.param1.
        Dim param1 = New ElementResolverParameter("NumberFormat", StringType.Id, False)
        action1.Add(param1)

        Me._actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DeleteNumberFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.deletenumberformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "deletenumberformat"
        End Get
    End Property

    Public Class action_workbook_deletenumberformat
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id here matches SubjectTypeIds, and the empty result id matches
            ' ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides the match; the format text is not
            ' examined.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 As Object = accessor.prev.result.Obj
            ' The parsed value is passed to DeleteNumberFormat as its only argument, with no
            ' further checks here.
            Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            obj1.DeleteNumberFormat(a1)

            ' Any value the call returns is dropped, and the step yields an empty result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
