' Resolves xlSplitByCustomSplit to the integer 4 when it is read, with no arguments, on the
' split-type value that XlChartSplitType produces. The subject type ties this element to that
' value. The nested action checks the argument count and writes the integer to the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xlSplitByCustomSplitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_noparam(128))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSplitByCustomSplit"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject matches the TypeId stamped on the XlChartSplitType result. That match is
            ' what connects the two steps of XlChartSplitType.xlSplitByCustomSplit.
            Return cyrevan.script.excel.ExcelXlChartSplitTypeType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, cyrevan.script.excel.ExcelXlChartSplitTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only an access with zero parameters is accepted; any arguments make it return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: XlChartSplitType.xlSplitByCustomSplit ends as IntegerType.Result(4) on the
            ' accessor.
            Dim result = cyrevan.script.common.IntegerType.Result(4)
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
            ' The id is formed by extending XlChartSplitTypeResolver's id excel.xlchartsplittype
            ' with the lower-cased member name.
            Dim result As String = "excel.xlchartsplittype.xlsplitbycustomsplit"
            Return result
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
