' Lets a script step from one Excel object to a related pivot object: from a pivot cell, filter or
' range to its pivot field, from a cube field or pivot table to its pivot fields, from a pivot
' field to its filters or items, from a pivot table to its formulas, from a chart to its pivot
' layout, and from a pivot line to its cells. Each resolver fills its action list in
' InitializeMetadata and states the type ids it accepts and produces as comma-joined strings. At
' run time an action's CanHandle compares the type id of the previous step's result with the
' single subject type that action serves. Execute then reads the matching member from the previous
' object, wraps it in a result type, marks the accessor resolved and returns the wrapped value.
' Two actions take an Index parameter and use the accessor's parameter count to choose between the
' whole collection and one indexed entry.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The Export attribute from MEF publishes this class as an IElementResolver, so a composition
''' container can find it without a direct reference. Every resolver in this file is exported the
''' same way.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotFieldResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds one action to the inherited _actions list for each subject type named in
    ''' SubjectTypeIds, so the three actions here line up with the three ids joined there. Each
    ''' action is built with 0 as its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcell_pivotfield = New action_pivotcell_pivotfield(0)
        _actions.Add(action_pivotcell_pivotfield)
        Dim action_pivotfilter_pivotfield = New action_pivotfilter_pivotfield(0)
        _actions.Add(action_pivotfilter_pivotfield)
        Dim action_range_pivotfield = New action_range_pivotfield(0)
        _actions.Add(action_range_pivotfield)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotField"
        End Get
    End Property

    ''' <summary>
    ''' The ids are joined with commas and no spaces. When a subject type is added or removed,
    ''' update this list, the actions added in InitializeMetadata and the id each action's CanHandle
    ''' checks together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCellType.Id + "," + ExcelPivotFilterType.Id + "," + ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single id, because all three actions wrap their value with ExcelPivotFieldType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can read this resolver's type id without an instance. TypeId returns
    ''' this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotfield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotFieldResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotfield"
        End Get
    End Property

    ''' <summary>
    ''' Maps a pivot cell to its pivot field. The pivot filter and range actions below follow the
    ''' same pattern and differ only in the subject type id.
    ''' </summary>
    Public Class action_pivotcell_pivotfield
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes a key string, the attributes, the subject type id that CanHandle checks and
            ' the result type id that Execute wraps with.
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotFieldType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is compared here. The wrapped object
            ' is not inspected until Execute runs.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            Else
                ' Nothing converted to Boolean is False, so any other subject type is declined.
                Return Nothing
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The previous step's wrapped object is the subject, and its PivotField member
            ' supplies the new value.
            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotField
            ' ExcelPivotFieldType is the type this resolver lists in ResultTypeIds. It is also the
            ' subject type that PivotFiltersResolver and PivotItemsResolver accept, so their
            ' actions can take a following step from here.
            accessor.result = ExcelPivotFieldType.Result(res)
            ' The result is stored before resolved is set, so by the time resolved reads True the
            ' value is already in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotfilter_pivotfield
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelPivotFieldType.Id)

        End Sub
        ''' <summary>
        ''' Same check as the pivot cell action, but against the pivot filter type id. A False
        ''' result lets the subject go to another action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Reads PivotField from the pivot filter object and wraps it exactly as the pivot cell
        ''' action does.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotField
            accessor.result = ExcelPivotFieldType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_pivotfield
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPivotFieldType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only subjects whose type id is the range type.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' A range subject yields its PivotField member, wrapped as a pivot field result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotField
            accessor.result = ExcelPivotFieldType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Unlike PivotFieldResolver, this resolver's two actions produce different result types: one
''' produces the pivot fields type and the other the generic object type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotFieldsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The cube field action takes no parameters. The pivot table action gets an Index parameter
    ''' before it is added, so the parameter list is complete when the action is registered.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_cubefield_pivotfields = New action_cubefield_pivotfields(0)
        _actions.Add(action_cubefield_pivotfields)
        Dim action_pivottable_pivotfields = New action_pivottable_pivotfields(0)
        Dim p_1 As IElementResolverParameter
        ' Declares a parameter named Index with the generic object type id. The third argument is
        ' passed as False.
        p_1 = New ElementResolverParameter("Index", ObjectType.Id, False)
        action_pivottable_pivotfields.Add(p_1)
        _actions.Add(action_pivottable_pivotfields)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCubeFieldType.Id + "," + ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lists both result ids because the cube field action wraps with ExcelPivotFieldsType and the
    ''' pivot table action wraps with ObjectType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotFieldsType.Id + "," + ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotFieldsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotfields"
        End Get
    End Property

    Public Class action_cubefield_pivotfields
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelPivotFieldsType.Id)

        End Sub
        ''' <summary>
        ''' Accepts only cube field subjects. A pivot table subject is left for the second action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Takes the PivotFields member of the cube field with no index and wraps it as a pivot
        ''' fields collection result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotFields
            accessor.result = ExcelPivotFieldsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivottable_pivotfields
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id here is ObjectType, not ExcelPivotFieldsType, which matches the
            ' wrapping in both branches of Execute.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Chooses a branch by parameter count. With no parameters the whole PivotFields value is
        ''' returned. With one parameter, for example a script passing a single index, the parsed
        ''' value is handed to PivotFields and the selected entry is wrapped instead.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim p_obj = accessor.prev.result.Obj
                Dim res = p_obj.PivotFields
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim p_obj = accessor.prev.result.Obj
                ' The raw param1 is passed through ScriptUtils.ParseAccessorParam before it is
                ' used as the index.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Both branches wrap with ObjectType.Result, so the single entry and the whole
                ' collection carry the same result type.
                Dim res = p_obj.PivotFields(p1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True

            End If
            ' With two or more parameters neither branch runs. In that case resolved is not set
            ' here, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Derives from AbstractExcelCollectionResolver rather than AbstractExcelResolver and registers one
''' action that takes a pivot field to its filters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotFiltersResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Only one subject type is supported, so a single action is registered with 0 as its
    ''' attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_pivotfilters = New action_pivotfield_pivotfilters(0)
        _actions.Add(action_pivotfield_pivotfilters)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotFilters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the pivot field type that PivotFieldResolver produces, so a script
            ' can chain from a pivot cell to its field and then to that field's filters.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotFiltersType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotfilters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotFiltersResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotfilters"
        End Get
    End Property

    Public Class action_pivotfield_pivotfilters
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelPivotFiltersType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines anything whose previous result type id is not the pivot field type.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Reads PivotFilters from the pivot field and wraps it as a pivot filters result. No
        ''' parameters are read, so any index the accessor carries is ignored by this action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotFilters
            accessor.result = ExcelPivotFiltersType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' A collection resolver that takes a pivot table to its PivotFormulas member, with one action and
''' no parameters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotFormulasResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_pivotformulas = New action_pivottable_pivotformulas(0)
        _actions.Add(action_pivottable_pivotformulas)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotFormulas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the pivot table type, which PivotFieldsResolver also accepts. Each
            ' resolver chooses by its own CanHandle.
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotFormulasType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotFormulasResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotformulas"
        End Get
    End Property

    Public Class action_pivottable_pivotformulas
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotFormulasType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Wraps the PivotFormulas value with ExcelPivotFormulasType, the only id listed in
        ''' ResultTypeIds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotFormulas
            accessor.result = ExcelPivotFormulasType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Takes a pivot cell or a range to its PivotItem member. This mirrors PivotFieldResolver without
''' the pivot filter subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotItemResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The two actions match the two ids joined in SubjectTypeIds, in the same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotcell_pivotitem = New action_pivotcell_pivotitem(0)
        _actions.Add(action_pivotcell_pivotitem)
        Dim action_range_pivotitem = New action_range_pivotitem(0)
        _actions.Add(action_range_pivotitem)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotCellType.Id + "," + ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotItemType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotitem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotItemResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotitem"
        End Get
    End Property

    Public Class action_pivotcell_pivotitem
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelPivotItemType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Checks for the pivot cell type id. Range subjects fall through to the second action.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Reads PivotItem from the pivot cell and wraps it as a pivot item result, then marks the
        ''' accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotItem
            accessor.result = ExcelPivotItemType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_range_pivotitem
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelPivotItemType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Same steps as the pivot cell action, applied to a range subject.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotItem
            accessor.result = ExcelPivotItemType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Takes a pivot field to its pivot items. Like the pivot table action in PivotFieldsResolver, it
''' returns either the whole collection or one entry.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_pivotitems = New action_pivotfield_pivotitems(0)
        Dim p_1 As IElementResolverParameter
        ' Registers the same optional Index parameter shape used for the pivot table action, with
        ' the generic object type id.
        p_1 = New ElementResolverParameter("Index", ObjectType.Id, False)
        action_pivotfield_pivotitems.Add(p_1)
        _actions.Add(action_pivotfield_pivotitems)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Only ObjectType is listed, because both branches of Execute wrap with
            ' ObjectType.Result.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotItemsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotitems"
        End Get
    End Property

    Public Class action_pivotfield_pivotitems
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only pivot field subjects, such as the result of PivotFieldResolver.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No parameters returns the PivotItems value itself. One parameter is parsed and
            ' passed to PivotItems to select an entry. Any other parameter count falls through
            ' with nothing assigned.
            If accessor.Has0Params Then
                Dim p_obj = accessor.prev.result.Obj
                Dim res = p_obj.PivotItems
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim p_obj = accessor.prev.result.Obj
                ' The accessor's first parameter is parsed by ScriptUtils.ParseAccessorParam, as
                ' in the pivot table action, before it indexes PivotItems.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = p_obj.PivotItems(p1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True

            End If
            ' Returns accessor.result whether or not a branch ran. A caller can tell the two cases
            ' apart only through resolved or the value that was already present.
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Takes a chart to its PivotLayout member through a single action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotLayoutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_pivotlayout = New action_chart_pivotlayout(0)
        _actions.Add(action_chart_pivotlayout)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotLayout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the chart type, so this step only applies after a previous step has
            ' produced a chart.
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotLayoutType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotlayout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotLayoutResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotlayout"
        End Get
    End Property

    Public Class action_chart_pivotlayout
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelPivotLayoutType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Reads PivotLayout from the chart object and wraps it with ExcelPivotLayoutType before
        ''' marking the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotLayout
            accessor.result = ExcelPivotLayoutType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' A collection resolver that takes a pivot line to its PivotLineCells member through a single
''' parameterless action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PivotLineCellsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotline_pivotlinecells = New action_pivotline_pivotlinecells(0)
        _actions.Add(action_pivotline_pivotlinecells)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotLineCells"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the pivot line type, and ResultTypeIds lists only the pivot line
            ' cells type.
            Return ExcelPivotLineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelPivotLineCellsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotlinecells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PivotLineCellsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pivotlinecells"
        End Get
    End Property

    Public Class action_pivotline_pivotlinecells
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, ExcelPivotLineCellsType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any previous result whose type id is not the pivot line type.
            If accessor.prev.result.TypeId = ExcelPivotLineType.Id Then
                Return True
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Reads PivotLineCells from the pivot line, wraps it with ExcelPivotLineCellsType, sets
        ''' resolved and returns the wrapped value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim p_obj = accessor.prev.result.Obj
            Dim res = p_obj.PivotLineCells
            accessor.result = ExcelPivotLineCellsType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
