' Resolves the zero-argument XlChartItem element on an Excel subject into a Result that carries
' only the ExcelXlChartItemType id. InitializeMetadata registers one action. Its CanHandle accepts
' only an accessor with no parameters. Its Execute creates the Result, writes it to the accessor,
' sets resolved and returns it. Resolvers such as xlAxis, xlFloor and xlHiLoLines declare that
' type id as their subject, so a script reaches those constants through this element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver so a composition container can find it alongside the
''' other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlChartItemResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim item_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(item_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartItem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlChartItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlchartitem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlchartitem"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartItemType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result holds no workbook data, and its TypeId alone decides which resolvers can
            ' apply to it next.
            Dim primary = New Result
            primary.TypeId = ExcelXlChartItemType.Id
            accessor.result = primary
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
