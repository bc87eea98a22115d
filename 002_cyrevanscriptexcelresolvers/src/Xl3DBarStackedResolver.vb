' Maps xl3DBarStacked, read on a chart-type value with no arguments, to the integer 61. The flow
' runs from the resolver's single registered action: CanHandle accepts only an argument-free
' access, and then Execute places the integer on the accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' The MEF export under IElementResolver is the sole hook that exposes this resolver to the host.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DBarStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DBarStacked"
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
        ''' Parameters cause rejection. For example, an accessor with two arguments yields False and
        ''' this element stays unresolved by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: xl3DBarStacked resolves to IntegerType.Result(61). The accessor keeps that
            ' object as its result.
            Dim result = cyrevan.script.common.IntegerType.Result(61)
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
    ''' Shared and read-only; TypeId relays it, so the per-instance id equals the static one.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dbarstacked"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
