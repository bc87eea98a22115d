Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveLinkValuesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actWorkbook = New action_workbook_savelinkvalues(0)
        _actions.Add(actWorkbook)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveLinkValues"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.savelinkvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savelinkvalues"
        End Get
    End Property

    Public Class action_workbook_savelinkvalues
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a preceding workbook result qualifies, and the comparison is on the type id
            ' string alone.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim result = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.SaveLinkValues = result
                ' An assignment yields the workbook itself, not the boolean just written, so the
                ' element's value after a set is the subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.SaveLinkValues
                ' In read mode the flag becomes a boolean result and the accessor is marked
                ' resolved.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
