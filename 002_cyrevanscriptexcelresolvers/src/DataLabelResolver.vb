' Resolves DataLabel from either a chart point or a trendline value, and both produce a data label
' value. InitializeMetadata registers one action per subject type, and SubjectTypeIds joins the
' same two ids, so they must be kept in step. At run time each action's CanHandle compares the
' previous result's type id with its own subject id. Execute reads DataLabel by late binding and
' stores the wrapped label on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataLabelResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Point action first, trendline action second; both use attributes value 0 and no parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_point_datalabel As New action_point_datalabel(0)
        _actions.Add(action_point_datalabel)
        Dim action_trendline_datalabel As New action_trendline_datalabel(0)
        _actions.Add(action_trendline_datalabel)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataLabel"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids give one string of the form pointId,trendlineId.
            Return ExcelPointType.Id + "," + ExcelTrendlineType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelDataLabelType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datalabel"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datalabel"
        End Get
    End Property

    ''' <summary>
    ''' The subject is a chart point; the base gets the name, the attributes, the subject id and the
    ''' result id.
    ''' </summary>
    Public Class action_point_datalabel
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ExcelDataLabelType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read of DataLabel from the wrapped point.
            Dim resultObj As Object = obj.DataLabel
            accessor.result = ExcelDataLabelType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the point action, keyed on the trendline type id.
    ''' </summary>
    Public Class action_trendline_datalabel
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ExcelDataLabelType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous result is a trendline.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Same late-bound read and wrapping as the point action.
            Dim resultObj As Object = obj.DataLabel
            accessor.result = ExcelDataLabelType.Result(resultObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
