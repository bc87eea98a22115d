' Makes XlChartSplitType available as an element of an Excel-typed value. It yields a value that
' carries only the split-type type id, with no payload. The xlSplitBy* resolvers take that type id
' as their subject, so the output of this element is what lets a following member such as
' xlSplitByValue resolve.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class XlChartSplitTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is built with attribute value 0. Every other resolver here uses 128.
        Me._actions.Add(New action_noparam(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartSplitType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelXlChartSplitTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the general Excel type rather than a chart-type value, so this
            ' element hangs off the Excel object itself.
            Return ExcelType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, cyrevan.script.excel.ExcelXlChartSplitTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is created empty and given only a TypeId. Later resolution works from
            ' that type id, not from a stored value.
            Dim splitResult As New Result
            ' If this TypeId differs from the SubjectTypeIds of the split-member resolvers,
            ' chained access such as XlChartSplitType.xlSplitByValue can no longer find them.
            splitResult.TypeId = ExcelXlChartSplitTypeType.Id
            accessor.result = splitResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The member ids, such as excel.xlchartsplittype.xlsplitbyvalue, extend this string.
            Dim result As String = "excel.xlchartsplittype"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key uses its own name instead of the constant key used by the value
            ' members.
            Return "xlchartsplittype"
        End Get
    End Property
End Class
