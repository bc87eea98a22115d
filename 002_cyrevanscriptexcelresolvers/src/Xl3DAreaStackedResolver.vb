' Turns the script name xl3DAreaStacked into the integer 78 when it follows a chart-type value and
' takes no arguments. The outer class reports its name, types, id and image key. Its one nested
' action does the matching and stores the integer on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xl3DAreaStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DAreaStacked"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' This subject type is what limits the element to values whose type is the chart-type type.
    ''' ResultTypeIds declares what comes out, here an integer.
    ''' </summary>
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
        ''' A zero-parameter accessor returns True. Any other accessor, for example one with a
        ''' single argument, falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, resolving xl3DAreaStacked builds IntegerType.Result(78), and that
            ' becomes the accessor's result.
            Dim result = cyrevan.script.common.IntegerType.Result(78)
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
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the lower-cased name prefixed by excel.xlcharttype. This keeps it distinct
            ' from the other chart-type constants in this group.
            Dim result As String = "excel.xlcharttype.xl3dareastacked"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
