' Resolves an Excel range to the worksheet that contains it. Its one action accepts a previous
' result typed as a range. It reads the Worksheet property from the wrapped object and wraps the
' value as a worksheet-typed result on the accessor. The class is exported through MEF as an
' IElementResolver alongside the other Excel resolvers.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Worksheet Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WorksheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_range_worksheet = New action_range_worksheet(0)
        ' The only registered action, so range is the single subject type.
        _actions.Add(a_range_worksheet)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Worksheet"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.worksheet"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "worksheet"
        End Get
    End Property

    Public Class action_range_worksheet
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base action receives the subject label together with the range type it accepts
            ' and the worksheet type it produces.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelWorksheetType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any other subject type is declined here.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' A parameterless late-bound property read on the previous result's object.
            Dim result = obj.Worksheet
            ' The worksheet is wrapped in ExcelWorksheetType so that later steps can match on that
            ' type id.
            accessor.result = ExcelWorksheetType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
