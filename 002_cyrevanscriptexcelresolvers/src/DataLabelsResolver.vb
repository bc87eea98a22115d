' Resolves DataLabels on a chart series value, either as a whole or for one index, and returns it
' as a general object value. The single action carries an Index parameter added in
' InitializeMetadata. Execute branches on the accessor's parameter count, calling the member bare
' or with the parsed index and marking the step resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataLabelsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_series_datalabels As New action_series_datalabels(0)
        ' Index is typed as a general object, so the parsed value reaches the member without
        ' conversion here.
        Dim param3 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_series_datalabels.Add(param3)
        _actions.Add(action_series_datalabels)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataLabels"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datalabels"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datalabels"
        End Get
    End Property

    Public Class action_series_datalabels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides; parameter count is handled in Execute.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With no parameters, the whole DataLabels member is returned.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim resultObj As Object = obj.DataLabels
                accessor.result = ObjectType.Result(resultObj)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' ParseAccessorParam produces the value passed on, and DataLabels(param1) is bound
                ' at run time with it.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim resultObj As Object = obj.DataLabels(param1)
                accessor.result = ObjectType.Result(resultObj)
                accessor.resolved = True
            End If
            ' With any other parameter count neither branch runs, so resolved is not set here and
            ' accessor.result is returned unchanged.
            Return accessor.result
        End Function
    End Class
End Class
