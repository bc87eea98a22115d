' Resolves a "parent" step for spreadsheet object wrappers, turning the object produced by the
' previous element in a chain into the object that contains it. Most nested actions pair a
' CanHandle test, which accepts only when the previous result carries that action's own source
' type id, with an Execute that reads the wrapped object's Parent member, wraps it as a new
' result, stores it on the accessor and marks the accessor resolved. Most actions wrap the parent
' as a generic ObjectType result. The pivot field collection instead returns a typed pivot table
' result, and the pivot item and pivot item collection return a typed pivot field result. Execute
' does no type check of its own, so it relies on CanHandle having accepted the step.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_phonetics_parent
        Inherits ElementResolverAction
        ''' <summary>
        ''' Takes the object wrapped by the previous step's result and returns its container as a
        ''' generic ObjectType result. Parent is read late-bound on an Object, so it is looked up at
        ''' run time on whatever the previous step stored. Nothing in this method checks the
        ''' previous type id first.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            ' accessor.prev must already hold a result, because only its Obj is read. The
            ' resolver, scope and context arguments are not used by this method.
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The parent is wrapped as a generic ObjectType result rather than as a specific
            ' spreadsheet type.
            accessor.result = ObjectType.Result(parent)
            ' The result is stored on the accessor and also returned, so the caller can read it
            ' from either place once resolved is True.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a picture format result to its container and returns it untyped as ObjectType.
    ''' </summary>
    Public Class action_pictureformat_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor gets the lowercase element name, the attributes unchanged, then two
        ''' type ids. The first matches the id CanHandle tests, and the second matches the type
        ''' Execute wraps its result in.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, ExcelPictureFormatType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous result's TypeId equals
        ''' ExcelPictureFormatType.Id; any other id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPictureFormatType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Expects CanHandle to have matched already, so prev.result.Obj should be a picture format
        ''' object that exposes Parent.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound member access: the call is resolved against the runtime type of obj, not
            ' checked when the code is compiled.
            Dim parent As Object = obj.Parent
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a pivot axis result, producing a generic object.
	''' </summary>
	Public Class action_pivotaxis_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Source id is ExcelPivotAxisType.Id and result id is ObjectType.Id, matching
            ' CanHandle and the wrapper used in Execute.
            MyBase.New("pivotaxis", attributes, ExcelPivotAxisType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result typed as a pivot axis.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotAxisType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Reads Parent from the wrapped pivot axis; the returned object is passed on without
            ' inspection.
            Dim parent As Object = obj.Parent
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot cache result, producing a generic object.
	''' </summary>
	Public Class action_pivotcache_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The singular "pivotcache" name and ExcelPivotCacheType.Id are kept apart from the
            ' plural collection action below, which has its own name and id.
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only ExcelPivotCacheType.Id, so a pivot caches collection result is not accepted
        ''' here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is wrapped untyped, as in most actions in this file.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot caches collection, producing a generic object.
	''' </summary>
	Public Class action_pivotcaches_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only the collection id ExcelPivotCachesType.Id, not the single-cache id tested
        ''' by the action above.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCachesType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Reads Parent from the collection object held by the previous result.
            Dim parent As Object = obj.Parent
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a pivot cell result, producing a generic object.
	''' </summary>
	Public Class action_pivotcell_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous TypeId is ExcelPivotCellType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotCellType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' ObjectType.Result wraps whatever Parent returned; the value is not checked first.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot field. Its CanHandle is the one that accepts the typed pivot
	''' field results produced by the pivot item and pivot items actions below.
	''' </summary>
	Public Class action_pivotfield_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for ExcelPivotFieldType.Id, whether that result came from an earlier element
        ''' or from a pivot item or items parent step.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Produces an untyped result, so a chain that goes from item to field to parent ends
            ' with a generic object.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot fields collection. Unlike most actions here, it returns its
	''' container as a typed pivot table result.
	''' </summary>
	Public Class action_pivotfields_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id passed to the base is ExcelPivotTableType.Id, not ObjectType.Id. It
            ' must stay in step with the wrapper used in Execute.
            MyBase.New("pivotfields", attributes, ExcelPivotFieldsType.Id, ExcelPivotTableType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the collection id, so a single pivot field result goes to the action above
        ''' instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldsType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Wrapping with ExcelPivotTableType tags the parent as a pivot table. A following
            ' parent step can then match action_pivottable_parent, whose CanHandle accepts
            ' ExcelPivotTableType.Id.
            accessor.result = ExcelPivotTableType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot filter result, producing a generic object.
	''' </summary>
	Public Class action_pivotfilter_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only ExcelPivotFilterType.Id; the plural filters collection has its own action
        ''' below.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFilterType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is returned untyped.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot filters collection, producing a generic object.
	''' </summary>
	Public Class action_pivotfilters_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for ExcelPivotFiltersType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFiltersType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Parent is read on the collection object, late-bound.
            Dim parent As Object = obj.Parent
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot formula result, producing a generic object.
	''' </summary>
	Public Class action_pivotformula_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelPivotFormulaType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFormulaType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Wrapped as ObjectType.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot formulas collection, producing a generic object.
	''' </summary>
	Public Class action_pivotformulas_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous TypeId is ExcelPivotFormulasType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFormulasType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The parent of the collection is wrapped untyped and stored on the accessor before
            ' resolved is set.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
		
    End Class

	''' <summary>
	''' Parent step for a single pivot item. It returns a typed pivot field result rather than a
	''' generic object.
	''' </summary>
	Public Class action_pivotitem_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id ExcelPivotFieldType.Id matches the ExcelPivotFieldType.Result wrapper
            ' in Execute.
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelPivotFieldType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelPivotItemType.Id; the item list and items collection have separate
        ''' actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotItemType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The typed wrapper lets a following parent step match action_pivotfield_parent. For
            ' example, an item's parent becomes a pivot field result, and that result's parent
            ' becomes a generic object.
            accessor.result = ExcelPivotFieldType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a pivot item list result. Unlike the single item and the items collection,
	''' it produces a generic object.
	''' </summary>
	Public Class action_pivotitemlist_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id here is ObjectType.Id, so this action does not feed the typed pivot
            ' field chain the way the item actions do.
            MyBase.New("pivotitemlist", attributes, ExcelPivotItemListType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for ExcelPivotItemListType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotItemListType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is returned untyped.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot items collection, returning a typed pivot field result.
	''' </summary>
	Public Class action_pivotitems_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The source id is the collection id and the result id is ExcelPivotFieldType.Id. Both
            ' must match CanHandle and the wrapper used in Execute.
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, ExcelPivotFieldType.Id)
        End Sub

        ''' <summary>
        ''' Matches ExcelPivotItemsType.Id only. Among the checks in this file, a previous result
        ''' with that id is accepted by this action alone.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotItemsType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Example: a previous result typed as pivot items passes CanHandle, its Parent is
            ' wrapped as a pivot field, and a further parent step is then accepted by
            ' action_pivotfield_parent.
            accessor.result = ExcelPivotFieldType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a pivot layout result, producing a generic object.
	''' </summary>
	Public Class action_pivotlayout_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotlayout", attributes, ExcelPivotLayoutType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelPivotLayoutType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotLayoutType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is wrapped untyped.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot line result, producing a generic object.
	''' </summary>
	Public Class action_pivotline_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for ExcelPivotLineType.Id; the line cells and lines collections have their own
        ''' actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotLineType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Parent is read late-bound and wrapped as ObjectType.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a pivot line cells result, producing a generic object.
	''' </summary>
	Public Class action_pivotlinecells_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotlinecells", attributes, ExcelPivotLineCellsType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches only ExcelPivotLineCellsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotLineCellsType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is returned untyped.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot lines collection, producing a generic object.
	''' </summary>
	Public Class action_pivotlines_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotlines", attributes, ExcelPivotLinesType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelPivotLinesType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotLinesType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Wrapped as ObjectType like the single line action.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a single pivot table. It also accepts the typed pivot table results produced
	''' by the pivot fields action above.
	''' </summary>
	Public Class action_pivottable_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' True only for ExcelPivotTableType.Id, whether that result came from an earlier element
        ''' or from a pivot fields parent step.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' Returns an untyped result, so a fields to table to parent chain ends with a generic
            ' object.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for the pivot tables collection, producing a generic object.
	''' </summary>
	Public Class action_pivottables_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches the collection id ExcelPivotTablesType.Id only, not the single table id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTablesType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The container is wrapped untyped.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

	''' <summary>
	''' Parent step for a chart plot area result, producing a generic object.
	''' </summary>
	Public Class action_plotarea_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelPlotAreaType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPlotAreaType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                            context As ElementContext, _
                                               accessor As ElementAccessor) As Object
            ' CanHandle is expected to have accepted the step, so this object is taken to be the
            ' plot area that exposes Parent.
            Dim obj As Object = accessor.prev.result.Obj
            Dim parent As Object = obj.Parent
            ' The plot area's container is wrapped untyped, then stored on the accessor and
            ' returned.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function 
    End Class
End Class
