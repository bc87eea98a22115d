' Exposes the chart-type constant xl3DColumnClustered, valued at the integer 54, as an element
' usable without arguments. The type metadata says it reads a chart-type subject and yields an
' integer. The nested action enforces the no-argument rule and records the value and the resolved
' flag on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xl3DColumnClusteredResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action is added, carrying attribute value 128. It is this resolver's only way to match a
    ''' request.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DColumnClustered"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, cyrevan.script.excel.ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The action matches only when Has0Params reports true. Nothing else about the request is
        ''' examined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call builds IntegerType.Result(54) anew and assigns it before setting resolved.
            Dim result = cyrevan.script.common.IntegerType.Result(54)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' The id is excel.xlcharttype followed by the lower-cased name xl3dcolumnclustered.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dcolumnclustered"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
