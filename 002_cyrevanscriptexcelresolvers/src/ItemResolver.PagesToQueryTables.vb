' Indexing actions for the Excel script resolver: each nested action takes the previous accessor
' step's result and, when that result carries a given Excel collection type id, indexes into it
' with the step's first parameter. Each constructor passes the base class a name, the attributes,
' the collection type id it accepts and the element type id it yields. CanHandle tests only the
' previous result's TypeId. Execute reads prev.result.Obj, parses param1, calls Item late-bound,
' wraps the value with the element type and marks the same accessor resolved. The accessor is the
' shared state.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_pages_item
        Inherits ElementResolverAction
        ''' <summary>
        ''' Reads the object carried by the previous step, indexes it with the parsed first
        ''' parameter and tags what comes back as a page.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' prev.result.Obj is typed Object, so the Item call below is late-bound and resolved
            ' at run time against whatever collection the previous step produced.
            Dim p_obj As Object = accessor.prev.result.Obj
            ' param1 goes through ScriptUtils.ParseAccessorParam so that Item receives the parsed
            ' value, not param1 as stored on the accessor.
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' If Item throws, the exception leaves before accessor.result and accessor.resolved
            ' are assigned, so the accessor keeps its earlier state.
            Dim r_result As Object = p_obj.Item(p_param1)

            ' ExcelPageType.Result wraps the raw object with the page type id, and that id is what
            ' a following step's CanHandle reads through prev.result.TypeId.
            accessor.result = ExcelPageType.Result(r_result)
            ' resolved is set only after result has been assigned, so within these actions a
            ' resolved accessor always carries its result.
            accessor.resolved = True
            ' Returns the value just stored, so a caller may use either the return value or
            ' accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a panes collection and yields a single pane.
    ''' </summary>
    Public Class action_panes_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The two ids mirror the rest of the class: ExcelPanesType.Id is the type CanHandle
            ' accepts and ExcelPaneType.Id is the type Execute wraps its result with.
            MyBase.New("panes", attributes, ExcelPanesType.Id, ExcelPaneType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous result is tested. The parameter is not inspected here,
        ''' so any index is accepted at this point and is checked only by Item during Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPanesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute makes no type check of its own and relies on the object in prev.result exposing
        ''' an Item member.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' For example, if param1 parses to the integer 2, this calls Item(2) on the panes
            ' object and receives the pane at that index.
            Dim r_result As Object = p_obj.Item(p_param1)

            accessor.result = ExcelPaneType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a parameters collection and yields a single parameter.
    ''' </summary>
    Public Class action_parameters_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("parameters", attributes, ExcelParametersType.Id, ExcelParameterType.Id)
        End Sub

        ''' <summary>
        ''' The match is on the exact collection type id, so a result already tagged as a single
        ''' parameter is not handled here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelParametersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The parsed parameter is handed to Item unchanged, so whether a number or a name
            ' selects the entry is decided by the collection object.
            Dim r_result As Object = p_obj.Item(p_param1)

            ' The element is tagged with ExcelParameterType.Id, the second id given to the
            ' constructor.
            accessor.result = ExcelParameterType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a phonetics collection but yields an untyped object.
    ''' </summary>
    Public Class action_phonetics_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The element type is the generic ObjectType, not an Excel-specific one. None of the
            ' CanHandle checks in this file accept ObjectType.Id, so no action here can index
            ' further into the returned item.
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' ObjectType.Result tags the item only as a plain object, which matches the
            ' ObjectType.Id given to the constructor.
            accessor.result = ObjectType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot caches collection and yields a single pivot cache.
    ''' </summary>
    Public Class action_pivotcaches_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, ExcelPivotCacheType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A previous result with any other type id returns False, leaving the step for some
            ' other action.
            If accessor.prev.result.TypeId = ExcelPivotCachesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' The pivot cache is wrapped with ExcelPivotCacheType so that later steps see its own
            ' type id.
            accessor.result = ExcelPivotCacheType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot fields collection. As with phonetics, the item comes back tagged only
    ''' as ObjectType.
    ''' </summary>
    Public Class action_pivotfields_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfields", attributes, ExcelPivotFieldsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' ObjectType.Result is used rather than a pivot-field type, matching the ObjectType.Id
            ' passed to the constructor.
            accessor.result = ObjectType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot filters collection and yields a single pivot filter.
    ''' </summary>
    Public Class action_pivotfilters_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, ExcelPivotFilterType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' ExcelPivotFilterType.Result gives the returned filter its own type id for the next
            ' step.
            accessor.result = ExcelPivotFilterType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot formulas collection and yields a single pivot formula.
    ''' </summary>
    Public Class action_pivotformulas_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, ExcelPivotFormulaType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFormulasType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Same late-bound indexing as the other actions; a parameter the collection does not
            ' accept surfaces as an exception from Item.
            Dim r_result As Object = p_obj.Item(p_param1)

            accessor.result = ExcelPivotFormulaType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot item list and yields a single pivot item tagged with
    ''' ExcelPivotItemType.
    ''' </summary>
    Public Class action_pivotitemlist_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotitemlist", attributes, ExcelPivotItemListType.Id, ExcelPivotItemType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemListType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            accessor.result = ExcelPivotItemType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot items collection, but tags the result as ObjectType rather than
    ''' ExcelPivotItemType, unlike action_pivotitemlist_item above.
    ''' </summary>
    Public Class action_pivotitems_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' Because the item is tagged as ObjectType, it carries a different type id from the
            ' items returned by action_pivotitemlist_item.
            accessor.result = ObjectType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot line cells collection and yields a pivot cell.
    ''' </summary>
    Public Class action_pivotlinecells_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The element type is ExcelPivotCellType, the plain pivot cell type, so cells reached
            ' through a pivot line share that type id.
            MyBase.New("pivotlinecells", attributes, ExcelPivotLineCellsType.Id, ExcelPivotCellType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLineCellsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' The returned cell is wrapped with ExcelPivotCellType to match the element id given
            ' in the constructor.
            accessor.result = ExcelPivotCellType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot lines collection and yields a single pivot line.
    ''' </summary>
    Public Class action_pivotlines_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotlines", attributes, ExcelPivotLinesType.Id, ExcelPivotLineType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' Tagging the line with ExcelPivotLineType lets a later step reach its cells, provided
            ' that step's input is a collection tagged ExcelPivotLineCellsType.
            accessor.result = ExcelPivotLineType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a pivot tables collection and yields a single pivot table.
    ''' </summary>
    Public Class action_pivottables_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, ExcelPivotTableType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTablesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' The returned pivot table is wrapped with ExcelPivotTableType so that following steps
            ' can match on it.
            accessor.result = ExcelPivotTableType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a chart points collection and yields a single point.
    ''' </summary>
    Public Class action_points_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("points", attributes, ExcelPointsType.Id, ExcelPointType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim r_result As Object = p_obj.Item(p_param1)

            ' ExcelPointType.Result tags the point, following the same pattern as the other
            ' actions in this file.
            accessor.result = ExcelPointType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a publish objects collection and yields a single publish object.
    ''' </summary>
    Public Class action_publishobjects_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, ExcelPublishObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Any exception from Item propagates unchanged, since no step in this method catches
            ' it.
            Dim r_result As Object = p_obj.Item(p_param1)

            accessor.result = ExcelPublishObjectType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a query tables collection and yields a single query table.
    ''' </summary>
    Public Class action_querytables_item
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers under the name "querytables", taking ExcelQueryTablesType results and
            ' producing ExcelQueryTableType results.
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, ExcelQueryTableType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous step's type id, so the step's own name or
            ' parameter does not affect whether this action is chosen.
            If accessor.prev.result.TypeId = ExcelQueryTablesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim p_obj As Object = accessor.prev.result.Obj
            Dim p_param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' For example, if the previous result is tagged ExcelQueryTablesType.Id and param1
            ' parses to 1, this calls Item(1) on that collection.
            Dim r_result As Object = p_obj.Item(p_param1)

            ' The returned query table is wrapped with ExcelQueryTableType and stored on the
            ' accessor before it is marked resolved.
            accessor.result = ExcelQueryTableType.Result(r_result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
