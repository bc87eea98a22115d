' Gives the script engine an Export step for two subject kinds, a chart and an XML map. The MEF
' Export attribute makes the class discoverable as an IElementResolver. InitializeMetadata fills
' _actions with one action per subject, each carrying its own parameter list. Each action's
' CanHandle tests the type id of the previous step's result. Its Execute parses the script
' arguments, calls Export late bound on that object, and wraps the return value in the action's
' result type.
Imports cyrevan.script.common

'# Export
'- Excel TypeDefs: Chart, XmlMap
' | Object             | signature    | impl  | description                      |
' | Chart              |              | done  | Export the chart in a graphic format |
' | XmlMap             |              | done  | Export the mapped XML data to a file |
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ExportResolver
    Inherits AbstractExcelResolver

    Public Class action_chart_export
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id passed here is the one CanHandle tests, and the result type id
            ' is the one Execute wraps its value in, so change them together.
            MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides this; neither the object itself nor the
            ' argument count is checked here.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Export is called late bound on whatever object the previous step produced, with one,
            ' two or three parsed arguments. If none of the count checks holds, no branch runs:
            ' accessor.result keeps its earlier value and resolved is left as it was.
            If (accessor.Has1Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim newValue = value.Export(param1)
                accessor.result = BooleanType.Result(newValue)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim newValue = value.Export(param1, param2)
                accessor.result = BooleanType.Result(newValue)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim newValue = value.Export(param1, param2, param3)
                accessor.result = BooleanType.Result(newValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ' XmlMap
    Public Class action_xmlmap_export
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action has the same shape as the chart action. The differences are that the
            ' return value is wrapped as an XML export result and only the one- and two-argument
            ' forms are dispatched.
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXlXmlExportResultType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelXmlMapType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.Has1Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim newValue = value.Export(param1)
                accessor.result = ExcelXlXmlExportResultType.Result(newValue)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim newValue = value.Export(param1, param2)
                accessor.result = ExcelXlXmlExportResultType.Result(newValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim chartAction As New action_chart_export(ResolverActionAttributes.None)
        ' ChartObject.Chart.Export(Filename, FilterName, Interactive)
        '                               Name             TypeId                        Optional  DefaultValue
        chartAction.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        ' Parameters are listed in call order, so Filename, FilterName and Interactive line up
        ' with param1, param2 and param3 in Execute; the False fills the Optional column.
        chartAction.Add(New ElementResolverParameter("FilterName", ObjectType.Id, False))
        chartAction.Add(New ElementResolverParameter("Interactive", ObjectType.Id, False))
        _actions.Add(chartAction)
        Dim xmlMapAction As New action_xmlmap_export(ResolverActionAttributes.None)
        'XmlMap.Export(Url, Overwrite)
        '                               Name       TypeId          Optional  DefaultValue
        xmlMapAction.Add(New ElementResolverParameter("Url", StringType.Id, False))
        ' Url then Overwrite match the one- and two-argument branches of the XML map action, and
        ' no third parameter is declared.
        xmlMapAction.Add(New ElementResolverParameter("Overwrite", ObjectType.Id, False))
        _actions.Add(xmlMapAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Export"
        End Get
    End Property

    ' Define subject type ids for this resolver
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are comma-joined, chart id first and XML map id second, in the same order as
            ' ResultTypeIds.
            Return ExcelChartType.Id & "," & ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Position matches SubjectTypeIds: a chart export yields a Boolean, and an XML map
            ' export yields an XML export result.
            Return BooleanType.Id & "," & ExcelXlXmlExportResultType.Id
        End Get
    End Property

    ' Define resolver Id
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' The id is Shared so it is available without an instance; TypeId returns the same
            ' string.
            Return "excel.export"
        End Get
    End Property

    ' Define resolver Id
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "export"
        End Get
    End Property

End Class
