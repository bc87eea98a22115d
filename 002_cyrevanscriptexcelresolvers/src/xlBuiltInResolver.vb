' Supplies xlBuiltIn as an integer constant on an XlChartGallery result rather than an XlChartItem
' one. Its subject type is ExcelXlChartGalleryType, which is the type id that
' XlChartGalleryResolver's Execute stamps on its Result. The single Constant action accepts only
' parameterless accesses and resolves them to 21 through IntegerType.Result. That is the same
' number xlAxis yields, but the two live under different subject types.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlBuiltInResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBuiltIn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartGalleryType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id places this constant under excel.xlchartgallery, which keeps it apart from
    ''' excel.xlchartitem.xlaxis even though both produce 21.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartgallery.xlbuiltin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartGalleryType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The action declines any access that has parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' The method stores the integer result on the accessor and sets resolved, so the caller
        ''' can read either the return value or accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(21)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
