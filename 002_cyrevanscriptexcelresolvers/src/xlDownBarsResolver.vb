' Supplies xlDownBars as an integer constant on an XlChartItem result. The resolver registers one
' Constant-flagged action from ExcelXlChartItemType to IntegerType. Only parameterless accesses
' are handled, and each resolves to 20.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a container discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDownBarsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDownBars"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartItemType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id combines the subject path excel.xlchartitem with the lower-cased name, and TypeId
    ''' returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartitem.xldownbars"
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
            MyBase.New("noparam", attributes, ExcelXlChartItemType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An access without parameters returns True. Any parameter makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' The fixed 20 is wrapped by IntegerType.Result and assigned to accessor.result before
        ''' resolved is set. The method then returns that same object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(20)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
