' Makes XlDataSeriesDate available as a script element on an ExcelType subject. Accessed without
' parameters, its single action returns an empty Result whose TypeId is
' ExcelXlDataSeriesDateType.Id. That type id is the SubjectTypeIds of xlDayResolver and
' xlMonthResolver, so excel.xldataseriesdate.xlmonth resolves here first and then to an integer
' there. The properties only describe the element. The action registered in InitializeMetadata is
' what checks the access and produces the Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Windows.Automation
Imports cyrevan.script
Imports cyrevan.script.common.actions

<Export(GetType(IElementResolver))> _
Public Class XlDataSeriesDateResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        'actions

        Dim a As New action_noparam(ResolverActionAttributes.none)
        _actions.Add(a)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDataSeriesDate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDataSeriesDateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.xldataseriesdate"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver has its own image key, whereas the integer constants beneath it all
            ' share "constant".
            Return "xldataseriesdate"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDataSeriesDateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the accessor has no parameters, so any call written with
            ' arguments is declined.
            If accessor.Has0Params Then
                'validate this action can handle the current element
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            'Here you can handle the execution of the element.
            Dim result = New Result
            result.TypeId = ExcelXlDataSeriesDateType.Id
            accessor.result = result
            ' The Result is returned and also kept on accessor.result, so the return value and the
            ' accessor refer to the same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
