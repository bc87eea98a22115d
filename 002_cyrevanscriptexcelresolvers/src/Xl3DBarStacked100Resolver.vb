' Gives the script constant xl3DBarStacked100, which produces the integer 62 on a chart-type
' subject when no arguments are supplied. The class holds metadata only. The nested action
' performs the argument check and then the assignment into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xl3DBarStacked100Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The call adds one action built with attribute value 128, the same value used by the
    ''' neighbouring chart-type constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DBarStacked100"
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
        ''' Only the accessor's parameter count matters here; the resolver, scope and context are
        ''' passed through unused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 62 is wrapped by IntegerType.Result, which matches the IntegerType id
            ' declared in ResultTypeIds.
            Dim result = cyrevan.script.common.IntegerType.Result(62)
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
    ''' The lower-case form of the name sits under the excel.xlcharttype prefix, giving
    ''' excel.xlcharttype.xl3dbarstacked100.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dbarstacked100"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The key string constant is shared with the other value resolvers here; only
    ''' XlChartSplitTypeResolver uses a different key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
