' Produces the integer 3 for xlSplitByPercentValue, used without arguments on the value that
' XlChartSplitType yields. The outer class exposes the metadata. Its one nested action accepts
' only argument-free access and stores the constant on the accessor, where the caller reads it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' The MEF export under IElementResolver puts this member alongside the other split constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlSplitByPercentValueResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSplitByPercentValue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the split-type type id, the same one that XlChartSplitTypeResolver
            ' stamps on its result, so this member is reachable only through that element.
            Return cyrevan.script.excel.ExcelXlChartSplitTypeType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, cyrevan.script.excel.ExcelXlChartSplitTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In the chain XlChartSplitType.xlSplitByPercentValue, this step wraps 3 in an integer
            ' result and stores it on the accessor.
            Dim result = cyrevan.script.common.IntegerType.Result(3)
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
            ' The string is the parent id excel.xlchartsplittype plus .xlsplitbypercentvalue.
            Dim result As String = "excel.xlchartsplittype.xlsplitbypercentvalue"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
