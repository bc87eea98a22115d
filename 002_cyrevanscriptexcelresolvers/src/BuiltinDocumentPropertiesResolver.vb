' Exposes a workbook's BuiltinDocumentProperties to scripts. MEF exports the resolver, and
' InitializeMetadata registers a single action. That action applies only when the previous element
' in the chain is a workbook. Execute reads the property through late binding and wraps the
' returned value as a generic object result for the next accessor. There is no write branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class BuiltinDocumentPropertiesResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single workbook action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_builtindocumentproperties As New action_workbook_builtindocumentproperties(Nothing)
        _actions.Add(_action_workbook_builtindocumentproperties)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BuiltinDocumentProperties"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A generic object result, because the returned collection is not mapped to a
            ' dedicated script type here.
            Return ObjectType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.builtindocumentproperties"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "builtindocumentproperties"
        End Get
    End Property


    ''' <summary>
    ''' Handles BuiltinDocumentProperties when the previous element is a workbook.
    ''' </summary>
    Public Class action_workbook_builtindocumentproperties
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id(), ObjectType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the workbook type id.
            If (accessor.prev.result.TypeId() = ExcelWorkbookType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            ' Late-bound property read on the underlying workbook object.
            Dim v2 As Object = v1.BuiltinDocumentProperties()
            ' The returned value is wrapped without conversion and becomes the chain's current
            ' element.
            accessor.result = ObjectType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
