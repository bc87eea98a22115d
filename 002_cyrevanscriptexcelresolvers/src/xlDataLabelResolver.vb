' Supplies xlDataLabel as an integer constant on an XlChartItem result. InitializeMetadata
' registers a single Constant-flagged action typed from ExcelXlChartItemType to IntegerType.
' CanHandle admits parameterless accesses only. Execute resolves every such access to 0.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export registers the class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataLabelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDataLabel"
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
    ''' The id is shared, so it can be read without an instance. TypeId exposes it per instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartitem.xldatalabel"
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
        ''' An access that supplies arguments gets False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' A zero result is still a real value: it is wrapped by IntegerType.Result, stored on the
        ''' accessor and flagged resolved, just like any nonzero constant.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
