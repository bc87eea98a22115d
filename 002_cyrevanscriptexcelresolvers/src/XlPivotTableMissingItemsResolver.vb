' Resolves the XlPivotTableMissingItems name on an Excel subject to a typed marker rather than a
' value. Its single action is flagged Promoted, is taken only when no parameters are given, and
' returns a Result whose TypeId is ExcelXlPivotTableMissingItemsType.Id. The resolver's
' SubjectTypeIds and ResultTypeIds name the same pair of ids as the action's constructor, so the
' two must be changed together.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Primitives
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class XlPivotTableMissingItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Promoted)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlPivotTableMissingItems"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotTableMissingItemsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivottablemissingitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses an image key of its own, unlike the integer constants, which share "constant".
            Return "xlpivottablemissingitems"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotTableMissingItemsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the accessor has zero parameters. No other condition applies.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No value is assigned to this Result. Only its TypeId is set, which marks the outcome
            ' as the missing-items type for whatever resolves against it next.
            Dim result As New Result
            result.TypeId = ExcelXlPivotTableMissingItemsType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
