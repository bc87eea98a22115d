Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveCopyAsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actWorkbook = New action_workbook_savecopyas(0)
        actWorkbook.Add(New ElementResolverParameter("Filename", ObjectType.Id, False))
        _actions.Add(actWorkbook)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveCopyAs"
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
            Return "excel.savecopyas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savecopyas"
        End Get
    End Property

    Public Class action_workbook_savecopyas
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no arguments SaveCopyAs is called bare, and with one, param1 is parsed and
            ' passed as the file name. For any other count neither branch runs: resolved is not
            ' set here, and the method returns whatever accessor.result already held.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.result.Obj
                subject.SaveCopyAs()
                ' The previous workbook result becomes this element's result, so the element
                ' yields the workbook rather than an empty value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                Dim Filename = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.SaveCopyAs(Filename)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
