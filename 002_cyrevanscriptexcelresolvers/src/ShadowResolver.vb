' Exposes a Shadow property on sixteen Excel element types to the scripting layer.
' InitializeMetadata registers one nested action per subject type. Each action's CanHandle matches
' the type id of the previous step's result, and its Execute either reads or writes that object's
' Shadow member through late binding. Thirteen actions read and write a Boolean. The chart format,
' shape and shape range actions only read, and they wrap the returned shadow object as a
' shadow-format result. SubjectTypeIds and ResultTypeIds list the same subject types and the two
' result types, so they must be updated together with the action list.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without any explicit reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShadowResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions collection with one action per subject type, each created with
    ''' ResolverActionAttributes.None. The order of the Add calls matches the order of the ids in
    ''' SubjectTypeIds. Adding a subject type means adding its action here and its id in
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The axis title action reads and writes a Boolean, as do most of the actions added below.
        Dim action_axistitle_shadow As New action_axistitle_shadow(ResolverActionAttributes.None)
        _actions.Add(action_axistitle_shadow)

        Dim action_chartarea_shadow As New action_chartarea_shadow(ResolverActionAttributes.None)
        _actions.Add(action_chartarea_shadow)

        ' Chart format is one of three subjects whose action declares ExcelShadowFormatType as its
        ' result instead of BooleanType, and it never writes.
        Dim action_chartformat_shadow As New action_chartformat_shadow(ResolverActionAttributes.None)
        _actions.Add(action_chartformat_shadow)

        Dim action_chartobject_shadow As New action_chartobject_shadow(ResolverActionAttributes.None)
        _actions.Add(action_chartobject_shadow)

        Dim action_charttitle_shadow As New action_charttitle_shadow(ResolverActionAttributes.None)
        _actions.Add(action_charttitle_shadow)

        Dim action_datalabel_shadow As New action_datalabel_shadow(ResolverActionAttributes.None)
        _actions.Add(action_datalabel_shadow)

        ' The data label and data labels actions cover the single and the collection type
        ' separately, each under its own subject id.
        Dim action_datalabels_shadow As New action_datalabels_shadow(ResolverActionAttributes.None)
        _actions.Add(action_datalabels_shadow)

        Dim action_displayunitlabel_shadow As New action_displayunitlabel_shadow(ResolverActionAttributes.None)
        _actions.Add(action_displayunitlabel_shadow)

        Dim action_legend_shadow As New action_legend_shadow(ResolverActionAttributes.None)
        _actions.Add(action_legend_shadow)

        Dim action_legendkey_shadow As New action_legendkey_shadow(ResolverActionAttributes.None)
        _actions.Add(action_legendkey_shadow)

        ' OLE object and OLE objects are also registered as separate single and collection
        ' actions, both with a Boolean result.
        Dim action_oleobject_shadow As New action_oleobject_shadow(ResolverActionAttributes.None)
        _actions.Add(action_oleobject_shadow)

        Dim action_oleobjects_shadow As New action_oleobjects_shadow(ResolverActionAttributes.None)
        _actions.Add(action_oleobjects_shadow)

        Dim action_point_shadow As New action_point_shadow(ResolverActionAttributes.None)
        _actions.Add(action_point_shadow)

        Dim action_series_shadow As New action_series_shadow(ResolverActionAttributes.None)
        _actions.Add(action_series_shadow)

        ' Shape and shape range close the list. Like chart format, they return the shadow object
        ' wrapped as a shadow-format result.
        Dim action_shape_shadow As New action_shape_shadow(ResolverActionAttributes.None)
        _actions.Add(action_shape_shadow)

        Dim action_shaperange_shadow As New action_shaperange_shadow(ResolverActionAttributes.None)
        _actions.Add(action_shaperange_shadow)

    End Sub

    ''' <summary>
    ''' The resolver's display name. It is distinct from the dotted Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Shadow"
        End Get
    End Property

    ''' <summary>
    ''' A comma-joined list of the sixteen subject type ids, one for each action in
    ''' InitializeMetadata. If an id is dropped here while its action stays registered, the list no
    ''' longer describes every subject the resolver handles.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are joined with "," and no spaces, and there is no trailing separator after
            ' the last entry, ExcelShapeRangeType.Id.
            Return ExcelAxisTitleType.Id + "," + _
            ExcelChartAreaType.Id + "," + _
            ExcelChartFormatType.Id + "," + _
            ExcelChartObjectType.Id + "," + _
            ExcelChartTitleType.Id + "," + _
            ExcelDataLabelType.Id + "," + _
            ExcelDataLabelsType.Id + "," + _
            ExcelDisplayUnitLabelType.Id + "," + _
            ExcelLegendType.Id + "," + _
            ExcelLegendKeyType.Id + "," + _
            ExcelOLEObjectType.Id + "," + _
            ExcelOLEObjectsType.Id + "," + _
            ExcelPointType.Id + "," + _
            ExcelSeriesType.Id + "," + _
            ExcelShapeType.Id + "," + _
            ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lists the two result types the actions produce: Boolean for the thirteen property-style
    ''' actions, and shadow format for chart format, shape and shape range.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id + "," + _
            ExcelShadowFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' A shared identifier, so other code can refer to this resolver's id without an instance.
    ''' TypeId returns the same value per instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.shadow"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id. The brackets only mark the property name and change nothing.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property

    ''' <summary>
    ''' A single image key, not a comma-joined list like the type id properties.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "shadow"
        End Get
    End Property

    ''' <summary>
    ''' Handles the Shadow member of an axis title. The other Boolean actions below repeat this same
    ''' read/write pattern, and each one differs only in the subject type id it accepts.
    ''' </summary>
    Public Class action_axistitle_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes a name token, the attributes, the subject type id and the result type id to
            ' the base action. The subject id here must be the same id that CanHandle compares
            ' against.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous step's result has the axis title type id. It
        ''' reads accessor.prev.result directly, so it requires a previous step with a result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Writes when the accessor carries a value to set, and reads otherwise. In both branches
        ''' the accessor is marked resolved, and its result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr turns the script's Boolean into "True" or "False". That text goes through
                ' ScriptUtils.UndoubleQuotes, and the resulting string is what gets assigned.
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                ' parent is typed Object, so the Shadow assignment is late-bound. The string is
                ' handed to the target's Shadow property at run time, and any conversion or
                ' failure happens only when this line executes.
                parent.Shadow = expectedValue
                ' After a set, the result stays the parent element rather than the new Boolean.
                ' For example, setting True on an axis title leaves the axis title as the current
                ' result, so a later step can keep working on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                ' The late-bound read returns whatever the object's Shadow member yields.
                ' BooleanType.Result then wraps it as a Boolean-typed script result.
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            ' The value returned here is the same one stored in accessor.result, whether the
            ' branch above set or read.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart area version of the Boolean read/write action.
    ''' </summary>
    Public Class action_chartarea_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Matches only results with the chart area type id. Other subjects fall through to the
        ''' action registered for their own type.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The write branch hands the same converted string to the chart area's Shadow member. The
        ''' read branch wraps the member's value as a Boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                ' The chart area element stays the current result after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart format action. It always reads, and it returns the shadow object itself instead of a
    ''' Boolean.
    ''' </summary>
    Public Class action_chartformat_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares ExcelShadowFormatType as the result, which matches the wrapper Execute
            ' builds.
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelShadowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute has no isSettingValue branch, so even when a value is supplied, it only reads
        ''' Shadow and returns the wrapped shadow object as the result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            ' Through late binding, Shadow here yields an object rather than a flag. Later steps
            ' in the chain can then resolve members of that shadow object.
            Dim actual = parent.Shadow
            ' Wraps the object so later resolution sees the shadow-format type id, which lets
            ' resolvers for that type take the next step.
            accessor.result = ExcelShadowFormatType.Result(actual)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart object version of the Boolean read/write action, dispatched on the chart object type
    ''' id.
    ''' </summary>
    Public Class action_chartobject_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A set assigns the converted string to the chart object's Shadow and keeps the chart
        ''' object as the result. A read returns a Boolean result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart title version of the Boolean read/write action.
    ''' </summary>
    Public Class action_charttitle_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only chart title results. Axis titles are handled separately by their own action
        ''' even though both expose Shadow.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Data label version of the Boolean read/write action, for a single label.
    ''' </summary>
    Public Class action_datalabel_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The same set-or-read logic as the axis title action, applied to one data label object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Data labels version, for the labels collection object rather than a single label.
    ''' </summary>
    Public Class action_datalabels_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The set branch assigns Shadow once on the collection object itself and does not loop
        ''' over its items.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Display unit label version of the Boolean read/write action.
    ''' </summary>
    Public Class action_displayunitlabel_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' On a set, the display unit label stays the current result. On a read, its Shadow value
        ''' becomes a Boolean result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend version of the Boolean read/write action.
    ''' </summary>
    Public Class action_legend_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Legend and legend key have separate type ids, so each needs its own action and its own
        ''' entry in SubjectTypeIds.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Legend key version of the Boolean read/write action.
    ''' </summary>
    Public Class action_legendkey_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Follows the same pattern: the write keeps the legend key as the result, and the read
        ''' returns Boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE object version of the Boolean read/write action, for a single object.
    ''' </summary>
    Public Class action_oleobject_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The late-bound Shadow access is made on the OLE object held in the previous result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' OLE objects version, which acts on the collection object as a whole.
    ''' </summary>
    Public Class action_oleobjects_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The set branch assigns Shadow once on the collection object, with no per-item loop.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart point version of the Boolean read/write action.
    ''' </summary>
    Public Class action_point_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A set keeps the point as the result, so further steps can continue on the same point.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series version of the Boolean read/write action.
    ''' </summary>
    Public Class action_series_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The read branch wraps the series' late-bound Shadow value with BooleanType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expectedValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim parent As Object = accessor.prev.result.Obj
                parent.Shadow = expectedValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim actual = parent.Shadow
                accessor.result = BooleanType.Result(actual)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape action. Like chart format, it always reads and returns the shadow object wrapped as
    ''' shadow format.
    ''' </summary>
    Public Class action_shape_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelShadowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' There is no write branch. Assignments through this step are not applied to Shadow, and
        ''' the shape's shadow object is returned instead.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            Dim actual = parent.Shadow
            ' The shadow-format type id on this result is what lets later steps find a resolver
            ' for the shadow object's own members.
            accessor.result = ExcelShadowFormatType.Result(actual)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape range action, which reads Shadow from the range object and wraps it as shadow format.
    ''' </summary>
    Public Class action_shaperange_shadow
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShadowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Like the shape action, this reads only. It does not branch on isSettingValue, and it
        ''' returns the range's shadow object as the result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            Dim actual = parent.Shadow
            accessor.result = ExcelShadowFormatType.Result(actual)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
