' Runs a workbook's ResetColors call when a script reaches this element. The class is exported
' through MEF as an IElementResolver, with one action bound to the workbook type. CanHandle checks
' the previous result's type id. Execute then makes the late-bound call on the wrapped workbook,
' marks the accessor resolved and returns an empty result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ResetColorsResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ResetColors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The workbook type id appears three times: here, in the action's base constructor and
            ' in CanHandle. Changing one without the others would break the match.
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
            Return "excel.resetcolors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "resetcolors"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_resetcolors = New action_workbook_resetcolors(0)
        _actions.Add(action_workbook_resetcolors)
    End Sub
    Public Class action_workbook_resetcolors
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim workbook As Object = accessor.prev.result.Obj
            workbook.ResetColors()
            ' Nothing from ResetColors is kept; EmptyType.Result marks the element as producing no
            ' value.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
