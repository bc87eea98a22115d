' Provides xl3DBarClustered as a zero-argument member of a chart-type value, yielding the integer
' 60. Resolver metadata, meaning its name, types and id, describes the element. The nested
' action_noparam accepts only calls without arguments and writes the constant into the shared
' accessor, which carries the result back to the caller.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' Exported through MEF as an IElementResolver; that export is all it takes to make the element
''' discoverable.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DBarClusteredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action list holds a single entry. Adding a second action would be the way to accept
        ' other argument shapes.
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DBarClustered"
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
        ''' Returns False whenever any parameters are present, so xl3DBarClustered(1) is rejected by
        ''' this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute creates a new integer result wrapping 60 on every call; nothing is cached
            ' between calls.
            Dim result = cyrevan.script.common.IntegerType.Result(60)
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
    ''' TypeId returns this same string, so changing the literal changes both.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dbarclustered"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
