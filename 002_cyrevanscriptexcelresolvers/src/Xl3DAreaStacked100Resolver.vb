' Resolves the name xl3DAreaStacked100, used on a chart-type subject with no arguments, to the
' integer 79. Resolution passes through the nested action_noparam: CanHandle filters by argument
' count, and Execute writes 79 into the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xl3DAreaStacked100Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The number 128 is passed as the action's ResolverActionAttributes. The other constant
        ' resolvers here pass the same 128, while XlChartSplitTypeResolver passes 0.
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DAreaStacked100"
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
            ' The base arguments are the action name followed by the subject and result type ids.
            ' These repeat SubjectTypeIds and ResultTypeIds, so the action and its resolver report
            ' the same types.
            MyBase.New("noparam", attributes, cyrevan.script.excel.ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = cyrevan.script.common.IntegerType.Result(79)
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
    ''' Shared, so callers can read the id without an instance. TypeId forwards here, which keeps
    ''' the instance and static ids identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dareastacked100"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
