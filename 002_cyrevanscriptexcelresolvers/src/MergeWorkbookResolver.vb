' Exposes a MergeWorkbook call to scripts whose receiver is an Excel workbook. The MEF Export
' attribute publishes the class as an IElementResolver, so a composition container can find it.
' Its metadata describes the subject, the result and the single action built in
' InitializeMetadata. At run time the nested action checks that the preceding chain step produced
' a workbook. It then converts the script argument with ScriptUtils, calls MergeWorkbook on the
' wrapped object and returns an empty result, leaving nothing to chain on.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MergeWorkbookResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Builds the only action, passing 0 as its attributes; its constructor uses the same
        ' subject and result ids as SubjectTypeIds and ResultTypeIds below, so change them
        ' together.
        Dim action = New action_workbook_mergeworkbook(0)
        ' parameter 1
        Dim p1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action.Add(p1)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MergeWorkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.mergeworkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "mergeworkbook"
        End Get
    End Property


    Public Class action_workbook_mergeworkbook
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The type id of the previous step's result alone decides; scope and context are not
            ' read.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p1 As Object = Nothing

            ' The workbook receives whatever ParseAccessorParam returns, not accessor.param1
            ' itself.
            p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            accessor.prev.result.Obj.MergeWorkbook(p1)

            ' An empty result is stored because merging yields no value for the script to use.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class
End Class
