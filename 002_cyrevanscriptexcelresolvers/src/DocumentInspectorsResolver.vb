' Exposes a workbook's DocumentInspectors collection and hands it on as an Office-typed result, so
' later elements can work with it. One parameterless action is registered. CanHandle accepts the
' action only when the preceding result is a workbook. Execute reads the property late-bound and
' wraps the returned object with OfficeDocumentInspectorsType.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DocumentInspectorsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DocumentInspectors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type comes from the shared Office types rather than an Excel one. The
            ' same id is used in the action's constructor and in Execute.
            Return OfficeDocumentInspectorsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.documentinspectors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "documentinspectors"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_workbook_documentinspectors

        action1 = New action_workbook_documentinspectors(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Class action_workbook_documentinspectors
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeDocumentInspectorsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The check looks only at the type id of the previous result, not at the object it
            ' holds.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object
            Dim result As Object

            obj = accessor.prev.result.Obj
            ' The property is resolved at run time on the workbook object, and the returned value
            ' is wrapped without conversion.
            result = obj.DocumentInspectors

            accessor.result = OfficeDocumentInspectorsType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
