' Makes a workbook's MultiUserEditing flag readable from scripts as a boolean. The exported
' resolver carries one action keyed "workbook". CanHandle accepts a step whose predecessor result
' is an ExcelWorkbookType. Execute reads the flag from that workbook and wraps it with
' BooleanType.Result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MultiUserEditingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_workbook_multiuserediting(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MultiUserEditing"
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
            Return "excel.multiuserediting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "multiuserediting"
        End Get
    End Property

    Public Class action_workbook_multiuserediting
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here mirror the outer class's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Read only: the accessor's setting flag is not checked, so an assignment in a script
        ''' would still take this read path.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim l = accessor.prev.result.Obj
            Dim rt = l.MultiUserEditing

            accessor.result = BooleanType.Result(rt)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
