' Supplies the integer 55 for the script name xl3DColumnStacked when it is read on a chart-type
' value without arguments. A single nested action handles every request: it checks the argument
' count, then places the constant on the accessor and reports it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' MEF discovers the class through this IElementResolver export; no other registration appears in
''' this code.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DColumnStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DColumnStacked"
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
        ''' The check is the same as in the other constant actions: a zero-parameter access matches,
        ''' and anything else does not.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: reading xl3DColumnStacked yields IntegerType.Result(55) as the accessor's
            ' result.
            Dim result = cyrevan.script.common.IntegerType.Result(55)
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
    ''' The string excel.xlcharttype.xl3dcolumnstacked serves as both the static Id and the instance
    ''' TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Dim result As String = "excel.xlcharttype.xl3dcolumnstacked"
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The key constant matches the one used by the other value resolvers here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
