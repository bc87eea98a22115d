' Runs ColumnDifferences on a range with one Comparison argument and hands back another range, and
' is exported via MEF as an IElementResolver. The registered action accepts a previous result of
' range type. Because the subject and the result share the range type id, the result again
' satisfies a range-subject CanHandle such as its own. Execute always parses accessor.param1 and
' passes it through, and it has no setter path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ColumnDifferencesResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_range_columndifferences As New action_range_columndifferences(Nothing)
        ' Comparison is the one declared parameter, typed as ObjectType; it reaches Execute as
        ' accessor.param1.
        Dim param As New ElementResolverParameter("Comparison", cyrevan.script.common.ObjectType.Id, False)
        action_range_columndifferences.Add(param)
        _actions.Add(action_range_columndifferences)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnDifferences"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Same id as SubjectTypeIds, so the step maps a range to a range.
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columndifferences"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columndifferences"
        End Get
    End Property
    Public Class action_range_columndifferences
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Any non-range previous result makes this action decline.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False

        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prev_obj = accessor.prev.result.Obj
            ' param1 is parsed and passed straight to ColumnDifferences, and the returned object
            ' is wrapped as a range result.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = prev_obj.ColumnDifferences(param1)
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
