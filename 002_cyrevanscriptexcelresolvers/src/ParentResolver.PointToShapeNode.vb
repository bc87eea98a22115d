' Resolves the parent of Excel wrapper elements in a script accessor chain, from points through
' shape nodes. Each nested action handles one wrapper type and turns the previous step's object
' into a generic object result. CanHandle compares the TypeId of accessor.prev.result with the
' action's own type Id. Execute does not repeat that check, so it relies on CanHandle having
' matched first. Execute reads Parent from the previous result's Obj, wraps it with
' ObjectType.Result, stores it in accessor.result, marks the accessor resolved and returns that
' result. The actions hold no fields; state passes between steps only through the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles a point wrapper: when the previous step produced an ExcelPointType value, this
    ''' action yields that point's Parent as a generic object result.
    ''' </summary>
    Public Class action_point_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers under the key "point" and forwards the caller's attributes unchanged. It
            ' pairs ExcelPointType.Id, the same Id that CanHandle tests, with ObjectType.Id, the
            ' type of the wrapper that Execute builds.
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Matches on the exact type Id of the preceding result, so a points collection, which
        ''' carries ExcelPointsType.Id, is not accepted here. Expects accessor.prev and its result
        ''' to be set before the call.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No type check happens here; the object is treated as a point because CanHandle
            ' already matched its type Id.
            Dim o = accessor.prev.result.Obj ' as ExcelPoint
            Dim value = o.Parent 'as object
            ' ObjectType.Result wraps the raw parent so the next accessor step sees a value tagged
            ' with ObjectType.Id. No test for Nothing is made before wrapping.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            ' Setting resolved tells the caller that this step produced its value and the chain
            ' can move on.
            accessor.resolved = True
            ' The returned value and accessor.result are the same object, so callers may read
            ' either.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Collection counterpart of the point action. It needs its own class because the points
    ''' wrapper has a distinct type Id, ExcelPointsType.Id.
    ''' </summary>
    Public Class action_points_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("points", attributes, ExcelPointsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns False for every other type Id, including the single point type, so the
            ' resolver can try other actions.
            If accessor.prev.result.TypeId = ExcelPointsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelPoints
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            ' Result is assigned before resolved is set, so by the time the accessor is flagged
            ' resolved, accessor.result already holds the wrapped parent.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a publish object wrapper and maps it to its parent.
    ''' </summary>
    Public Class action_publishobject_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' When editing, keep this Id and the one tested in CanHandle the same, since both name
            ' the publish object type this action works on.
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj holds the wrapped publish object from the previous step. Its Parent is read
            ' directly without a try block, so any failure there propagates out of Execute.
            Dim o = accessor.prev.result.Obj ' as ExcelPublishObject
            Dim value = o.Parent 'as object
            ' The result type is the generic object type whatever the actual parent is, so later
            ' steps receive it tagged only with ObjectType.Id.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the publish objects collection wrapper, distinct from the single publish object
    ''' action above.
    ''' </summary>
    Public Class action_publishobjects_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, if the previous step yielded a publish objects collection, its TypeId
            ' equals ExcelPublishObjectsType.Id and this returns True; a single publish object
            ' fails the test.
            If accessor.prev.result.TypeId = ExcelPublishObjectsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelPublishObjects
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a query table wrapper to its parent object.
    ''' </summary>
    Public Class action_querytable_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the result of the immediately preceding step is examined; earlier steps in the
            ' chain play no part in the match.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelQueryTable
            ' Parent is read from the query table at the moment of execution, not cached, so
            ' repeated resolutions read it again each time.
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a query tables collection wrapper to its parent object.
    ''' </summary>
    Public Class action_querytables_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The comparison uses = on type Ids, so a result whose TypeId is any other Id,
            ' including the single query table Id, gives False.
            If accessor.prev.result.TypeId = ExcelQueryTablesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelQueryTables
            Dim value = o.Parent 'as object
            ' The wrapper replaces whatever accessor.result held before this call.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a range wrapper to its parent object.
    ''' </summary>
    Public Class action_range_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context parameters are not used in this test; the decision
        ''' depends solely on the previous result's type Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The resolver, scope and context arguments are not consulted here either; the parent
            ' comes solely from the previous accessor step.
            Dim o = accessor.prev.result.Obj ' as ExcelRange
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a ranges collection wrapper to its parent. It is kept separate from the range action
    ''' because the two wrappers carry different type Ids.
    ''' </summary>
    Public Class action_ranges_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ranges", attributes, ExcelRangesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelRanges
            Dim value = o.Parent 'as object
            ' Wrapping with ObjectType.Result keeps the result in the same tagged form every other
            ' step of the chain expects.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a recent file wrapper to its parent object.
    ''' </summary>
    Public Class action_recentfile_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A match here means Execute may cast nothing further; it reads Parent straight from
            ' the wrapped recent file.
            If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelRecentFile
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps the recent files collection wrapper to its parent object.
    ''' </summary>
    Public Class action_recentfiles_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelRecentFiles
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            ' resolved is set only after a successful read of Parent. If reading Parent throws,
            ' the accessor is left unresolved and result keeps its earlier value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a rectangular gradient wrapper to its parent object.
    ''' </summary>
    Public Class action_rectangulargradient_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "rectangulargradient" is passed as given, alongside the gradient's type Id
            ' and the generic object type Id of the produced value.
            MyBase.New("rectangulargradient", attributes, ExcelRectangularGradientType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRectangularGradientType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelRectangularGradient
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a research wrapper to its parent object.
    ''' </summary>
    Public Class action_research_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("research", attributes, ExcelResearchType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelResearchType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelResearch
            ' The value is held untyped and handed on as is; no conversion to a more specific
            ' wrapper happens here.
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a routing slip wrapper to its parent object.
    ''' </summary>
    Public Class action_routingslip_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns True only for ExcelRoutingSlipType.Id, so Execute below can assume Obj is a
            ' routing slip.
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelRoutingSlip
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a scenario wrapper to its parent object.
    ''' </summary>
    Public Class action_scenario_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelScenario
            Dim value = o.Parent 'as object
            ' The same wrapping as the other actions here, so a chain such as scenario then parent
            ' ends with an object-typed result.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps the scenarios collection wrapper to its parent. It pairs with the scenario action the
    ''' same way points pairs with point.
    ''' </summary>
    Public Class action_scenarios_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelScenarios
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a series wrapper to its parent object.
    ''' </summary>
    Public Class action_series_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Series, series collection and series lines each get their own action, because each
            ' wrapper has its own type Id and this test matches exactly one.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelSeries
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps the series collection wrapper to its parent object.
    ''' </summary>
    Public Class action_seriescollection_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelSeriesCollection
            ' Obj is the series collection produced by the previous step; its Parent becomes this
            ' step's value.
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a series lines wrapper to its parent object.
    ''' </summary>
    Public Class action_serieslines_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelSeriesLines
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            ' The resolved flag and result are both left set on the accessor for the caller to
            ' read after Execute returns.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a server viewable items wrapper to its parent object.
    ''' </summary>
    Public Class action_serverviewableitems_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' If accessor.prev is Nothing, this test cannot run, so the action suits only steps
            ' that follow an earlier resolved element.
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelServerViewableItems
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a shadow format wrapper to its parent object.
    ''' </summary>
    Public Class action_shadowformat_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj ' as ExcelShadowFormat
            Dim value = o.Parent 'as object
            ' The wrapped parent goes into accessor.result and is also returned, following the
            ' same sequence as every other action in this class.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a shape wrapper to its parent object, separate from the shape node action that follows.
    ''' </summary>
    Public Class action_shape_parent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A shape node result does not reach here, because CanHandle accepts ExcelShapeType.Id
            ' alone.
            Dim o = accessor.prev.result.Obj ' as ExcelShape
            Dim value = o.Parent 'as object
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_shapenode_parent
        Inherits ElementResolverAction
        ''' <summary>
        ''' Registers the shape node action under the key "shapenode", with ExcelShapeNodeType.Id as
        ''' the accepted type and ObjectType.Id as the produced type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only results tagged ExcelShapeNodeType.Id, using the same exact comparison
            ' as the other actions in this class.
            If accessor.prev.result.TypeId = ExcelShapeNodeType.Id Then Return True
            Return False
        End Function

    End Class


End Class
