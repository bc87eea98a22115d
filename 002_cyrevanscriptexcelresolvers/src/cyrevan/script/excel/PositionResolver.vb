' Exposes a scripted "Position" member on twelve kinds of Excel chart and pivot elements. A MEF
' export makes the resolver discoverable. It advertises its subject and result type ids as
' comma-separated strings, and InitializeMetadata fills the inherited _actions list with one
' nested action per subject type. At run time an action's CanHandle selects it by matching the
' previous step's result type id. Its Execute then either writes Position on that element through
' late binding or reads it back and wraps it in a typed result.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.core
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel
Namespace resolvers
''' <summary>
''' Exported under IElementResolver so a MEF container can collect it with the other resolvers. The
''' class declares no constructor, so composition uses the implicit parameterless one.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PositionResolver
  Inherits AbstractExcelResolver
  Public Overrides ReadOnly Property Name() As String
    Get
      Return "Position"
    End Get
  End Property
  ''' <summary>
  ''' Comma-separated, in the same order as the actions registered in InitializeMetadata. Each id
  ''' listed here has exactly one nested action below that consumes it.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelAxisTitleType.Id & "," & _
        ExcelChartTitleType.Id & "," & _
        ExcelColorStopType.Id & "," & _
        ExcelCubeFieldType.Id & "," & _
        ExcelDataLabelType.Id & "," & _
        ExcelDataLabelsType.Id & "," & _
        ExcelDisplayUnitLabelType.Id & "," & _
        ExcelLegendType.Id & "," & _
        ExcelPivotFieldType.Id & "," & _
        ExcelPivotItemType.Id & "," & _
        ExcelPivotLineType.Id & "," & _
        ExcelPlotAreaType.Id
    End Get
  End Property
  ''' <summary>
  ''' Lists each result type once, although several actions share one. For example,
  ''' ExcelXlChartElementPositionType serves axis titles, chart titles, display unit labels and plot
  ''' areas, and IntegerType serves cube fields, pivot items and pivot lines.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlChartElementPositionType.Id & "," & _
        DoubleType.Id & "," & _
        IntegerType.Id & "," & _
        ExcelXlDataLabelPositionType.Id & "," & _
        ExcelXlLegendPositionType.Id & "," & _
        ObjectType.Id
    End Get
  End Property

  ''' <summary>
  ''' Shared so the id can be read without an instance. TypeId returns the same value, which keeps
  ''' the static and instance ids identical.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.position"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "position"
    End Get
  End Property
  ''' <summary>
  ''' Fills the inherited _actions list with twelve actions, all created with
  ''' ResolverActionAttributes.None and none given parameters. Each CanHandle tests a different
  ''' subject type id, so when those ids are distinct at most one action accepts a given element,
  ''' and this order does not choose between them.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    _actions.Add(New action_axistitle_position(ResolverActionAttributes.None))
    _actions.Add(New action_charttitle_position(ResolverActionAttributes.None))
    _actions.Add(New action_colorstop_position(ResolverActionAttributes.None))
    _actions.Add(New action_cubefield_position(ResolverActionAttributes.None))
    _actions.Add(New action_datalabel_position(ResolverActionAttributes.None))
    _actions.Add(New action_datalabels_position(ResolverActionAttributes.None))
    _actions.Add(New action_displayunitlabel_position(ResolverActionAttributes.None))
    _actions.Add(New action_legend_position(ResolverActionAttributes.None))
    _actions.Add(New action_pivotfield_position(ResolverActionAttributes.None))
    _actions.Add(New action_pivotitem_position(ResolverActionAttributes.None))
    _actions.Add(New action_pivotline_position(ResolverActionAttributes.None))
    _actions.Add(New action_plotarea_position(ResolverActionAttributes.None))
  End Sub
  ''' <summary>
  ''' Handles Position on axis titles. The sibling classes repeat this pattern and differ only in
  ''' subject type, result wrapper and how an assigned value is converted before it is written.
  ''' </summary>
  Public Class action_axistitle_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' Arguments are a label, the attributes, the subject type id this action consumes and the
      ' result type id it produces.
      MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ExcelXlChartElementPositionType.Id)

    End Sub
    ''' <summary>
    ''' Accepts only when the element produced by the previous step of the access chain carries the
    ''' axis title type id. The resolver, scope and context arguments are not consulted.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' isSettingValue separates an assignment to Position from a plain read of it.
      If accessor.isSettingValue Then
        ' The incoming value is turned into text with CStr and passed through
        ' ScriptUtils.UndoubleQuotes before it is assigned, whatever its script type.
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        ' Late-bound assignment: Position is looked up on the underlying object at run time. An
        ' object without a writable Position therefore fails here, not at compile time.
        prev.Position = val
        ' An assignment yields the element itself rather than the new position. The chain
        ' therefore stays on the axis title, and later type checks still see its type id.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        ' Wraps the raw value so that later steps can recognise it by the
        ' ExcelXlChartElementPositionType id.
        accessor.result = ExcelXlChartElementPositionType.Result(val)
        accessor.resolved = True
      End If
      ' Both branches set result and resolved before this return, so the caller receives the same
      ' object that is stored on the accessor.
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Same flow as the axis title action, keyed on the chart title type id.
  ''' </summary>
  Public Class action_charttitle_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ExcelXlChartElementPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlChartElementPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Unlike the text-based actions, this one reads the script value through DoubleVal when setting
  ''' and wraps reads as DoubleType.
  ''' </summary>
  Public Class action_colorstop_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("colorstop", attributes, ExcelColorStopType.Id, DoubleType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelColorStopType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Position receives the double itself rather than text.
        Dim val As Double = accessor.value.DoubleVal
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        ' The read is wrapped as a double so that later steps see DoubleType's id, not the
        ' element's.
        accessor.result = DoubleType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Integer-valued Position on cube fields.
  ''' </summary>
  Public Class action_cubefield_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, IntegerType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' Reads IntegerVal and formats it as text before assignment, so 3 becomes "3". That string
        ' goes through UndoubleQuotes and is what late binding hands to Position.
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        ' Reads come back wrapped as IntegerType, whatever form the setter used.
        accessor.result = IntegerType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Single data labels share ExcelXlDataLabelPositionType with the data label collection handled
  ''' by the next class.
  ''' </summary>
  Public Class action_datalabel_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ExcelXlDataLabelPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlDataLabelPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Same flow for a data label collection. The text value is assigned to the collection object
  ''' itself.
  ''' </summary>
  Public Class action_datalabels_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ExcelXlDataLabelPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlDataLabelPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Display unit labels use the same chart element position type as axis titles, chart titles and
  ''' plot areas.
  ''' </summary>
  Public Class action_displayunitlabel_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ExcelXlChartElementPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlChartElementPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Legends are the only subject whose reads are wrapped as ExcelXlLegendPositionType.
  ''' </summary>
  Public Class action_legend_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("legend", attributes, ExcelLegendType.Id, ExcelXlLegendPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelLegendType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlLegendPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Reads are wrapped as the generic ObjectType, so later steps get no narrower type id to match
  ''' on.
  ''' </summary>
  Public Class action_pivotfield_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        ' ObjectType.Result receives whatever Position returned, without conversion.
        accessor.result = ObjectType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Follows the cube field pattern: integer in, formatted as text for assignment, and integer
  ''' result on read.
  ''' </summary>
  Public Class action_pivotitem_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, IntegerType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' For example, IntegerVal 2 is assigned as the string "2".
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim prev As Object = accessor.prev.result.Obj
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = IntegerType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Pivot lines have a read-only flow in this resolver.
  ''' </summary>
  Public Class action_pivotline_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, IntegerType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotLineType.Id Then Return True
      Return False
    End Function
    ''' <summary>
    ''' Takes a single path with no isSettingValue check. It reads Position, wraps it as IntegerType
    ''' and returns it.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim prev As Object = accessor.prev.result.Obj
      Dim val As Object = prev.Position
      accessor.result = IntegerType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
  ''' <summary>
  ''' Plot area action, matching the axis title flow with the chart element position result type.
  ''' </summary>
  Public Class action_plotarea_position
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ExcelXlChartElementPositionType.Id)

    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim prev As Object = accessor.prev.result.Obj
        ' As in the other setters, the string is assigned late-bound, and the element is returned
        ' as the result of the assignment.
        prev.Position = val
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim prev As Object = accessor.prev.result.Obj
        Dim val As Object = prev.Position
        accessor.result = ExcelXlChartElementPositionType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class
End Class
End Namespace
End Namespace
