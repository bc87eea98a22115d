Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object UpdateLinks
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpdateLinksResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action only: this setting is read or set on workbooks.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_workbook_updatelinks(0)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UpdateLinks"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A read yields the XlUpdateLinks type, not a boolean, even though the subject is
            ' a workbook.
            Return ExcelXlUpdateLinksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.updatelinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "updatelinks"
        End Get
    End Property

    Public Class action_workbook_updatelinks
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlUpdateLinksType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only a workbook result reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelWorkbookType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used rather than BooleanVal because the property holds an
                ' update-links setting, not a flag. The unquoted value is handed to the
                ' workbook with no further conversion here.
                Dim assignval = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj = accessor.prev.result.Obj

                obj.UpdateLinks = assignval

                ' After an assignment the workbook stays the result, so later steps act on the
                ' workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj

                Dim ret = obj.UpdateLinks

                ' A read wraps the value as the XlUpdateLinks type so that later steps treat
                ' it as that type.
                accessor.result = ExcelXlUpdateLinksType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
