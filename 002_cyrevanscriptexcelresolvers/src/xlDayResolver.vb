' Resolves xlDay to the fixed integer 1 when it is read on an ExcelXlDataSeriesDateType subject.
' That subject type is produced by XlDataSeriesDateResolver from an ExcelType, so the path is
' excel.xldataseriesdate.xlday. InitializeMetadata registers one ready action. The action accepts
' only accesses without parameters, wraps the constant with IntegerType.Result, stores it on the
' accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Windows.Automation
Imports cyrevan.script
Imports cyrevan.script.common.actions

<Export(GetType(IElementResolver))> _
Public Class xlDayResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        'actions

        Dim a As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(a)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDay"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Requires a subject already typed by XlDataSeriesDateResolver's result.
            Return ExcelXlDataSeriesDateType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The parent id excel.xldataseriesdate followed by the lower-cased Name.
            Return "excel.xldataseriesdate.xlday"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type ids are passed in the same order as SubjectTypeIds and then ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDataSeriesDateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access with parameters is declined.
            If accessor.Has0Params Then
                'validate this action can handle the current element
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The inputs are ignored, so excel.xldataseriesdate.xlday always gives 1, the same
            ' number xlDataLabelSeparatorDefault returns under a different subject.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            ' The result is set first, so resolved never signals an empty accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
