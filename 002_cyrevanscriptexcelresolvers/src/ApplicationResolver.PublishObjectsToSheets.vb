' Resolves a step that asks an Excel object for its application, turning the previous step's
' result into an application result. Each nested action pairs a source type id with a result type
' id. CanHandle accepts the step only when the previous result carries exactly that source id.
' Execute then reads Application from that result's underlying object, wraps it, stores it on the
' accessor and marks the accessor resolved. Execute does not test the type again, so it relies on
' CanHandle having passed for the same accessor. Most actions wrap the value as
' ExcelApplicationType, but the shadow-format, shape-node and shape-nodes actions wrap it as
' ObjectType.
Imports cyrevan.excel

Imports cyrevan.script.common
Imports cyrevan.office.common
Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Class action_publishobjects_application : Inherits ElementResolverAction

        ''' <summary>
        ''' Returns True only when the previous result's TypeId equals ExcelPublishObjectsType.Id
        ''' exactly. Any other type, including a related item or collection type, is left for
        ''' another action. accessor.prev.result is read with no Nothing check, so a previous step
        ''' with a result must already exist.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectsType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' The result is stored on the accessor before resolved is set, so a caller that sees
        ''' resolved = True also finds the wrapper in place. The value returned is the same wrapper
        ''' that was stored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            ' Application is read from the raw object held by the previous result, not from the
            ' wrapper, so the value comes straight from the underlying Excel object.
            Dim res = target.Application
            ' Wrapping as ExcelApplicationType gives the next step a TypeId to match on, which
            ' lets further members be resolved on the application.
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Takes a single query table result to its application. The ids given to the base constructor
    ''' are the same ones CanHandle tests and Execute wraps with.
    ''' </summary>
    Class action_querytable_application : Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes are passed through unchanged. The third base argument is the source id
        ''' and the fourth the result id, so keep them in step with CanHandle and the Result call in
        ''' Execute when editing.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' An exact match is required. A QueryTables collection result has a different id and goes
        ''' to action_querytables_application instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Replaces the accessor's current result with the query table's application, so later
        ''' steps in the chain see the application, not the query table.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Same step for a query-tables collection result, keyed on ExcelQueryTablesType.Id.
    ''' </summary>
    Class action_querytables_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' The collection id is tested, not the single-item id, so a lone query table never reaches
        ''' this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTablesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Collection and item share one Application read, so the only difference from the single
        ''' query-table action is the id tested in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a single range result. For example, if the previous step produced a
    ''' range, its TypeId equals ExcelRangeType.Id, CanHandle returns True, and Execute leaves the
    ''' range's Application wrapped as ExcelApplicationType as the new result.
    ''' </summary>
    Class action_range_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' Only ExcelRangeType.Id passes. A Ranges collection result fails here and is handled by
        ''' action_ranges_application.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Setting resolved to True marks the step as done on the accessor. The return value is the
        ''' same object just assigned to accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a ranges collection result, keyed on ExcelRangesType.Id.
    ''' </summary>
    Class action_ranges_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ranges", attributes, ExcelRangesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Mirrors the range action. Only the source id differs, while the wrapper stays
        ''' ExcelApplicationType.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a single recent-file result.
    ''' </summary>
    Class action_recentfile_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' Requires ExcelRecentFileType.Id. The plural RecentFiles id is matched by the next
        ''' action, not this one.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' The previous result's object is read but not changed. Only the accessor's result and
        ''' resolved fields are written.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a recent-files collection result, keyed on ExcelRecentFilesType.Id.
    ''' </summary>
    Class action_recentfiles_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Same read, wrap and flag sequence as the single recent-file action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a rectangular-gradient result.
    ''' </summary>
    Class action_rectangulargradient_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("rectangulargradient", attributes, ExcelRectangularGradientType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' Passes only for ExcelRectangularGradientType.Id. No other gradient type id is tested
        ''' here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRectangularGradientType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Wraps as ExcelApplicationType, matching the result id given to the constructor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a research result, keyed on ExcelResearchType.Id.
    ''' </summary>
    Class action_research_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("research", attributes, ExcelResearchType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelResearchType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Reads Application from the research object and makes it the chain's new current result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a routing-slip result, keyed on ExcelRoutingSlipType.Id.
    ''' </summary>
    Class action_routingslip_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRoutingSlipType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Same pattern: read Application, wrap as ExcelApplicationType, set resolved, return the
        ''' stored wrapper.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a single scenario result. The plural form is the next action.
    ''' </summary>
    Class action_scenario_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' ExcelScenariosType.Id does not satisfy this test, since the comparison is by exact id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a scenarios collection result.
    ''' </summary>
    Class action_scenarios_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Identical body to the scenario action. The two differ only in the source id registered
        ''' and tested.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a chart series result, keyed on ExcelSeriesType.Id.
    ''' </summary>
    Class action_series_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' SeriesCollection and SeriesLines results have their own ids and their own actions below,
        ''' so only a single series matches here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a series-collection result.
    ''' </summary>
    Class action_seriescollection_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a series-lines result, keyed on ExcelSeriesLinesType.Id.
    ''' </summary>
    Class action_serieslines_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesLinesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Wraps as ExcelApplicationType like the other series actions, so all three feed the same
        ''' application result type forward.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a server-viewable-items result, keyed on
    ''' ExcelServerViewableItemsType.Id.
    ''' </summary>
    Class action_serverviewableitems_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Reads Application from the server-viewable-items object and marks the step resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Unlike most actions here, the result is registered and wrapped as ObjectType, not
    ''' ExcelApplicationType. Keep the constructor's fourth argument and the Result call in Execute
    ''' paired.
    ''' </summary>
    Class action_shadowformat_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' The value is wrapped as ObjectType, so the next step sees ObjectType.Id. An action that
        ''' requires ExcelApplicationType.Id by exact match, as the tests in this class do, would
        ''' not accept it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a single shape result, wrapped as ExcelApplicationType.
    ''' </summary>
    Class action_shape_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Shape results produce an application-typed result, while shape-node results below
        ''' produce ObjectType, so the two chains diverge after this step.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a shape-node result. Like shadowformat, it registers and returns
    ''' ObjectType.
    ''' </summary>
    Class action_shapenode_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeNodeType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' ObjectType.Result is used here, so code that later checks for the Excel application type
        ''' id will not see it on this result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a shape-nodes collection result, also typed as ObjectType.
    ''' </summary>
    Class action_shapenodes_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Same ObjectType wrapping as the single shape-node action, which keeps item and
        ''' collection consistent with each other.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a shape-range result, keyed on ExcelShapeRangeType.Id and wrapped as
    ''' ExcelApplicationType.
    ''' </summary>
    Class action_shaperange_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' A shape range and a Shapes collection share this body, but each is accepted only by its
        ''' own action's CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Application step for a Shapes collection result.
    ''' </summary>
    Class action_shapes_application : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Reads Application from the shapes collection object, wraps it as ExcelApplicationType
        ''' and marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim res = target.Application
            accessor.result = ExcelApplicationType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    Partial Class action_sheets_application : Inherits ElementResolverAction
        ''' <summary>
        ''' Registers the name "sheets" with ExcelSheetsType.Id as source and
        ''' ExcelApplicationType.Id as result, so the matching test and wrapper should use those
        ''' same two ids.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ExcelApplicationType.Id)
        End Sub

    End Class

End Class
