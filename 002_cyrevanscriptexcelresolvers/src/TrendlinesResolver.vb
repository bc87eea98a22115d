' Provides the Trendlines member of an Excel chart series in two forms: without an argument and
' with one index argument. Both forms return a generic object result. The resolver registers one
' action that declares an optional-looking Index parameter. Execute chooses the form from how many
' parameters the accessor carries, always working on the series object from the previous accessor
' step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TrendlinesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_trendlines As New action_series_trendlines(Nothing)
        ' The Index parameter is declared here; Execute reads it as accessor.param1 only when one
        ' parameter is present.
        a_trendlines.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        Me._actions.Add(a_trendlines)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Trendlines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.trendlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "trendlines"
        End Get
    End Property


    Class action_series_trendlines : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the chart series type.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With no parameters the whole Trendlines value is returned. With one parameter it is
            ' called with the parsed index, for example Trendlines(1). With any other count,
            ' neither branch runs: the action leaves accessor.result untouched and does not set
            ' resolved.
            If accessor.Has0Params Then
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.Trendlines

                accessor.result = ObjectType.Result(res_val)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim src_obj = accessor.prev.result.Obj
                ' The index is parsed by ScriptUtils.ParseAccessorParam, the same way Transpose
                ' parses its argument, before it is passed to Trendlines.
                Dim param_1_expr = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res_val = src_obj.Trendlines(param_1_expr)

                accessor.result = ObjectType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
