' Resolves the XlPivotTableVersionList name on an Excel subject to a Result carrying only the
' ExcelXlPivotTableVersionListType id. Exactly one Promoted, parameterless action is registered.
' Execute stores the Result on the accessor, flags it resolved and returns it, the same flow the
' integer constants follow but without a value.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Primitives
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class XlPivotTableVersionListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Promoted rather than ReturnsResult, which sets this type-producing resolver apart from
        ' the constant resolvers.
        Dim action As New action_noparam(ResolverActionAttributes.Promoted)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlPivotTableVersionList"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotTableVersionListType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivottableversionlist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlpivottableversionlist"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelType.Id and the result is ExcelXlPivotTableVersionListType.Id,
            ' matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotTableVersionListType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is created empty and only tagged with the version-list type id. Its other
            ' fields keep their defaults.
            Dim result As New Result
            result.TypeId = ExcelXlPivotTableVersionListType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
