' Exposes the Creator value of many Excel object kinds to the script resolver through nested
' action classes, one per source kind. The action constructors pass the base class a name, the
' type id they accept and the type id they produce. When resolving, CanHandle compares the type id
' of the accessor's previous result with the accepted id. Execute then reads Creator from the
' object that result carries, wraps it, stores it on the accessor, marks the accessor resolved and
' returns the same value. Execute does no type check of its own, so it assumes the previous result
' has already passed CanHandle.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.core

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

#Region "Value Actions"

    Partial Public Class action_pictureformat_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Reads Creator from the preceding result's object and wraps it with IntegerType.Result,
        ''' not with the ExcelXlCreatorType wrapper used by the functional actions below, so the
        ''' next step receives an integer-typed result here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' accessor.prev is the element before this one in the chain; its result carries the
            ' object whose Creator is read.
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The wrapped value is stored on the accessor before resolved is set, so the accessor
            ' never shows as resolved without a result.
            accessor.result = IntegerType.Result(v)
            accessor.resolved = True

            ' Returns the same wrapped object that was stored on the accessor, so the caller and
            ' the accessor hold one value.
            Return accessor.result
        End Function
    End Class

#End Region

#Region "Functional Actions"

    ''' <summary>
    ''' Handles Creator when the preceding element produced a pivot axis value.
    ''' </summary>
    Public Class action_pivotaxis_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers under "pivotaxis", with ExcelPivotAxisType.Id as input and
            ' ExcelXlCreatorType.Id as output. The input id here must agree with the id tested in
            ' CanHandle, or the action would be registered for one type while accepting another.
            MyBase.New("pivotaxis", attributes, ExcelPivotAxisType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an exact type id match passes. For example, a previous result tagged
            ' ExcelPivotCacheType.Id returns False here and is left to action_pivotcache_creator.
            If accessor.prev.result.TypeId = ExcelPivotAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The object is taken as is, with no null test, so a previous result that passed
            ' CanHandle but carries no object fails on the Creator read.
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Wrapping with ExcelXlCreatorType.Result tags the value with the output id declared
            ' in the constructor, so the next step's CanHandle can match on it.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator when the preceding element produced a single pivot cache.
    ''' </summary>
    Public Class action_pivotcache_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Accepts ExcelPivotCacheType.Id; the plural collection kind has its own action just
            ' below.
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A previous result tagged ExcelPivotCachesType.Id (the collection) does not equal
            ' ExcelPivotCacheType.Id, so it is rejected here and handled by
            ' action_pivotcaches_creator.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Produces a result tagged with the creator type, the same as every other functional
            ' action in this region.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator on the pivot cache collection, not on a single cache.
    ''' </summary>
    Public Class action_pivotcaches_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The name "pivotcaches" differs from the singular action's name by one letter, and
            ' the input ids differ as well.
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only ExcelPivotCachesType.Id; any other id returns False and resolution can
            ' try another action.
            If accessor.prev.result.TypeId = ExcelPivotCachesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Creator is read from the collection object itself, not from any cache inside it.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a pivot cell value.
    ''' </summary>
    Public Class action_pivotcell_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotCellType.Id, output ExcelXlCreatorType.Id, name "pivotcell".
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Equality test on the type id only; the object's runtime type is not inspected.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The accessor is updated in place, so the value reaches later steps through the
            ' accessor as well as through the return value.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a single pivot field.
    ''' </summary>
    Public Class action_pivotfield_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotFieldType.Id; the fields collection is matched by
            ' action_pivotfields_creator.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A pivot fields collection result fails this test because its id is
            ' ExcelPivotFieldsType.Id.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Wraps the Creator value read one line above with the shared creator result type.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot fields collection.
    ''' </summary>
    Public Class action_pivotfields_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivotfields" with input ExcelPivotFieldsType.Id.
            MyBase.New("pivotfields", attributes, ExcelPivotFieldsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for the collection id, never for the single-field id.
            If accessor.prev.result.TypeId = ExcelPivotFieldsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Same steps as the other actions: read Creator, wrap it, store it, mark resolved.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for one pivot filter.
    ''' </summary>
    Public Class action_pivotfilter_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotFilterType.Id; the plural collection is matched separately below.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' If the previous result carries ExcelPivotFiltersType.Id instead, this returns False.
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The stored result takes the place of any earlier result on this accessor.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot filters collection.
    ''' </summary>
    Public Class action_pivotfilters_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivotfilters", input ExcelPivotFiltersType.Id, output ExcelXlCreatorType.Id.
            MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the collection id.
            If accessor.prev.result.TypeId = ExcelPivotFiltersType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' resolved is set only after the result is assigned, keeping both fields consistent.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for one pivot formula.
    ''' </summary>
    Public Class action_pivotformula_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotFormulaType.Id; the collection id belongs to
            ' action_pivotformulas_creator.
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A single-formula result passes; a formulas collection result does not.
            If accessor.prev.result.TypeId = ExcelPivotFormulaType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The Creator value is wrapped unchanged; no conversion or range check is applied.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot formulas collection.
    ''' </summary>
    Public Class action_pivotformulas_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivotformulas" with input ExcelPivotFormulasType.Id.
            MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches the collection id exactly.
            If accessor.prev.result.TypeId = ExcelPivotFormulasType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Produces the same creator result type as the singular formula action.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for one pivot item.
    ''' </summary>
    Public Class action_pivotitem_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotItemType.Id. Two related kinds, the item list and the items
            ' collection, each have their own action below.
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Results tagged ExcelPivotItemListType.Id or ExcelPivotItemsType.Id are both rejected
            ' here.
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The wrapped creator value is stored on the accessor before this call returns.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a pivot item list.
    ''' </summary>
    Public Class action_pivotitemlist_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotItemListType.Id, which is distinct from both the single-item id and
            ' the items-collection id.
            MyBase.New("pivotitemlist", attributes, ExcelPivotItemListType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged as an item list passes.
            If accessor.prev.result.TypeId = ExcelPivotItemListType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The result is built the same way as for the other pivot kinds.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot items collection.
    ''' </summary>
    Public Class action_pivotitems_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivotitems", input ExcelPivotItemsType.Id.
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An item list result is not accepted here; its id is ExcelPivotItemListType.Id.
            If accessor.prev.result.TypeId = ExcelPivotItemsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The wrapped value is the only state this method changes apart from the resolved
            ' flag.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a pivot layout.
    ''' </summary>
    Public Class action_pivotlayout_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotLayoutType.Id, output ExcelXlCreatorType.Id.
            MyBase.New("pivotlayout", attributes, ExcelPivotLayoutType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact id comparison; a pivot table result does not pass.
            If accessor.prev.result.TypeId = ExcelPivotLayoutType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Stored as a creator-typed result so downstream actions can dispatch on it.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for one pivot line.
    ''' </summary>
    Public Class action_pivotline_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotLineType.Id; line cells and the lines collection each have separate
            ' actions.
            MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Results for line cells or for the lines collection fail this test.
            If accessor.prev.result.TypeId = ExcelPivotLineType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Reads Creator directly from the line object.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for pivot line cells.
    ''' </summary>
    Public Class action_pivotlinecells_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivotlinecells", input ExcelPivotLineCellsType.Id.
            MyBase.New("pivotlinecells", attributes, ExcelPivotLineCellsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the line-cells id is accepted.
            If accessor.prev.result.TypeId = ExcelPivotLineCellsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Same wrap-and-store steps as the neighbouring pivot line actions.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot lines collection.
    ''' </summary>
    Public Class action_pivotlines_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotLinesType.Id, kept apart from the single-line id.
            MyBase.New("pivotlines", attributes, ExcelPivotLinesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A single pivot line result returns False here.
            If accessor.prev.result.TypeId = ExcelPivotLinesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The collection's own Creator is read, not that of its members.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for one pivot table.
    ''' </summary>
    Public Class action_pivottable_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPivotTableType.Id; the tables collection is matched by the next action.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous result is a single pivot table.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Wraps the value with the creator result type declared as this action's output.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for the pivot tables collection.
    ''' </summary>
    Public Class action_pivottables_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Name "pivottables" with input ExcelPivotTablesType.Id.
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A single-table result is rejected because its id is ExcelPivotTableType.Id.
            If accessor.prev.result.TypeId = ExcelPivotTablesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' The accessor is marked resolved immediately after its result is set.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a chart plot area.
    ''' </summary>
    Public Class action_plotarea_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPlotAreaType.Id, output ExcelXlCreatorType.Id, name "plotarea".
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only the plot area id.
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Stores the creator-typed result for the next element in the chain.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Creator for a single chart point.
    ''' </summary>
    Public Class action_point_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Input ExcelPointType.Id; the points collection is registered by
            ' action_points_creator below.
            MyBase.New("point", attributes, ExcelPointType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A points collection result carries ExcelPointsType.Id and fails this test.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Creator
            ' Same read, wrap and store steps as the other actions in this region.
            accessor.result = ExcelXlCreatorType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Partial Public Class action_points_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers under "points", with input ExcelPointsType.Id and output
        ''' ExcelXlCreatorType.Id, so its output id matches the one the other creator actions in
        ''' this region declare.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("points", attributes, ExcelPointsType.Id, ExcelXlCreatorType.Id)
        End Sub
    End Class

#End Region

End Class
