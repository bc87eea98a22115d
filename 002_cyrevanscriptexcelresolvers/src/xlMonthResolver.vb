' Resolves xlMonth to the fixed integer 3 when it is read on an ExcelXlDataSeriesDateType subject.
' XlDataSeriesDateResolver produces that subject type, so the path is
' excel.xldataseriesdate.xlmonth, alongside xlDay. InitializeMetadata adds one ready action. The
' action handles only accesses without parameters, builds IntegerType.Result(3), stores it on the
' accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System.Windows.Automation
Imports cyrevan.script
Imports cyrevan.script.common.actions

<Export(GetType(IElementResolver))> _
Public Class xlMonthResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        'actions

        Dim a As New action_noparam(ResolverActionAttributes.ready)
        _actions.Add(a)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMonth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Requires a subject typed by XlDataSeriesDateResolver's Result.
            Return ExcelXlDataSeriesDateType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' The parent id, a dot, then the lower-cased Name.
            Return "excel.xldataseriesdate.xlmonth"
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
            ' The subject id is passed first and the result id second, matching the resolver's
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlDataSeriesDateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Access with any parameters falls through to False.
            If accessor.Has0Params Then
                'validate this action can handle the current element
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value is always 3; for example, excel.xldataseriesdate.xlmonth yields 3 where
            ' the sibling xlDay yields 1.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            ' The result is stored before the flag, so a resolved accessor always holds it.
            accessor.resolved = true
            Return accessor.result
        End Function
    End Class


End Class
