' Each nested action takes one step of an element path whose previous step produced a pivot, plot
' area, chart point or publish object value, and turns it into the application that owns it.
' CanHandle looks only at the TypeId of accessor.prev.result and compares it with one fixed type
' id, so whether an action applies depends only on the type of the previous step's result. Execute
' then reads the late-bound Application member of that result's underlying object, wraps it with
' ExcelApplicationType.Result, stores it in accessor.result and marks the accessor resolved. All
' input and output pass through the accessor, so accessor.prev.result must be set before either
' method runs.
Imports System
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports vb = Microsoft.VisualBasic


Partial Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_pivotcache_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Matches by exact TypeId equality only, with no notion of related types: a previous
        ''' result tagged ExcelPivotCachesType.Id is rejected here even though that collection also
        ''' has an Application member. The resolver, scope and context arguments are never
        ''' consulted, and accessor.prev and its result must be non-null or this check throws.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only meaningful after CanHandle has returned True for the same accessor; the TypeId is
        ''' not checked again here, so calling Execute out of order would wrap whatever object the
        ''' previous step held.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Obj is typed Object, so Application is bound at run time; an object without that
            ' member raises a MissingMemberException rather than a compile error, and a Nothing
            ' Obj fails before any wrapping happens.
            Dim ppobj As Object = obj.Application
            ' The application is stored wrapped by ExcelApplicationType.Result, not raw, which
            ' matches the ExcelApplicationType.Id target that the constructors of the sibling
            ' actions declare.
            accessor.result = ExcelApplicationType.Result(ppobj)
            ' Result is written before resolved is set, so a reader that sees resolved as True
            ' also finds the application value already in place.
            accessor.resolved = True
            ' Returns the same object just stored on the accessor, so a caller can use either the
            ' return value or accessor.result.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same conversion as the pivot cache action, but for the collection type; a separate class is
    ''' needed because CanHandle matches a single exact type id.
    ''' </summary>
    Public Class action_pivotcaches_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the key pivotcaches, the supplied attributes, the source type id and the target
        ''' type id to the base; keep the source id in step with the one CanHandle compares against.
        ''' </summary>
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: a previous value tagged ExcelPivotCachesType.Id makes this return True,
            ' while the singular pivot cache action returns False for that same accessor.
            If accessor.prev.result.TypeId = ExcelPivotCachesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' No item of the collection is read; Application is taken from the collection object
            ' itself, so the number of items plays no part.
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Converts a value tagged ExcelPivotCellType.Id into its application; only the key string and
    ''' the compared type id differ from the pivot cache action.
    ''' </summary>
    Public Class action_pivotcell_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Trace: the previous TypeId equals ExcelPivotCellType.Id, so this returns True and
            ' Execute then reads Obj.Application and stores the wrapped result.
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfield_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Arguments go to the base in a fixed order of key, attributes, source type id, target
            ' type id, which every constructor in this file follows; swapping the two ids would
            ' put this action out of line with the rest.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfields_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotfields", attributes, ExcelPivotFieldsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the plural fields type id matches; a single field value is accepted by the
            ' pivotfield action's CanHandle instead.
            If accessor.prev.result.TypeId = ExcelPivotFieldsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' The input object is taken from prev.result before accessor.result is overwritten
            ' below, so this order of steps keeps the input intact.
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfilter_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Source is ExcelPivotFilterType.Id; the key pivotfilter names the same kind of value
            ' that CanHandle tests for.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' As in the other actions, resolver, scope and context are ignored; the accessor alone
            ' carries the input object and receives the output.
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfilters_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A filters collection and a single filter carry different type ids, so each one needs
            ' its own check even though the conversion is the same.
            If accessor.prev.result.TypeId = ExcelPivotFiltersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotformula_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Registers the pivot formula type id as source and the application type id as target,
            ' matching the test in CanHandle below.
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFormulaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotformulas_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: a previous value tagged ExcelPivotFormulaType.Id fails this test and
            ' passes the singular formula action's test instead.
            If accessor.prev.result.TypeId = ExcelPivotFormulasType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Turns a value tagged ExcelPivotItemType.Id into its application; the item list and items
    ''' collection below each use their own distinct id.
    ''' </summary>
    Public Class action_pivotitem_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotitemlist_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotitemlist", attributes, ExcelPivotItemListType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' ExcelPivotItemListType.Id is distinct from ExcelPivotItemsType.Id, so a value of one
            ' type never matches the other's action.
            If accessor.prev.result.TypeId = ExcelPivotItemListType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotitems_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matches only the items collection; the list type above and the single item type are
            ' rejected here.
            If accessor.prev.result.TypeId = ExcelPivotItemsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Source is the pivot layout type id; the conversion is the shared late-bound read of
    ''' Application.
    ''' </summary>
    Public Class action_pivotlayout_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotlayout", attributes, ExcelPivotLayoutType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLayoutType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Any failure of the late-bound member read propagates out of Execute before resolved
            ' is set, so the accessor is left unresolved.
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles a single pivot line; the line cells and lines collection below are separate types
    ''' with their own actions.
    ''' </summary>
    Public Class action_pivotline_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLineType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotlinecells_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotlinecells", attributes, ExcelPivotLineCellsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Exact match on ExcelPivotLineCellsType.Id; a pivot line or pivot cell value does not
            ' pass this test.
            If accessor.prev.result.TypeId = ExcelPivotLineCellsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivotlines_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivotlines", attributes, ExcelPivotLinesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matches the plural lines type only, mirroring the pivotline action above for the
            ' collection.
            If accessor.prev.result.TypeId = ExcelPivotLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Converts a pivot table value; the pivot tables collection below uses the same body with its
    ''' own type id.
    ''' </summary>
    Public Class action_pivottable_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_pivottables_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: a previous value tagged ExcelPivotTablesType.Id returns True here and
            ' False from the pivottable action.
            If accessor.prev.result.TypeId = ExcelPivotTablesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Not a pivot type: the previous result must be tagged ExcelPlotAreaType.Id, while the
    ''' conversion to the application is unchanged.
    ''' </summary>
    Public Class action_plotarea_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("plotarea", attributes, ExcelPlotAreaType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPlotAreaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles a single point value; the points collection below has its own type id and action.
    ''' </summary>
    Public Class action_point_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_points_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("points", attributes, ExcelPointsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Accepts only ExcelPointsType.Id, so a single point value never reaches this action's
            ' Execute through this test.
            If accessor.prev.result.TypeId = ExcelPointsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Turns a value tagged ExcelPublishObjectType.Id into its application through the same
    ''' Application read and wrapping.
    ''' </summary>
    Public Class action_publishobject_application
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The returned application is wrapped and stored exactly as in the other actions, so
            ' the next step in the path sees the same kind of value whichever source type was
            ' converted.
            Dim ppobj As Object = obj.Application
            accessor.result = ExcelApplicationType.Result(ppobj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_publishobjects_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the key publishobjects with ExcelPublishObjectsType.Id as source and
        ''' ExcelApplicationType.Id as target, in the same argument order as the other constructors
        ''' in this file.
        ''' </summary>
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, ExcelApplicationType.Id)
        End Sub

    End Class

End Class
