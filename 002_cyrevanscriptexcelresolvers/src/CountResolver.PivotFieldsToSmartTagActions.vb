Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.utils

Partial Public Class CountResolver
    Inherits AbstractExcelResolver
    Partial Public Class action_pivotfields_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' Reads Count from the previous step's pivot fields object and stores it as an IntegerType
        ''' result. The same value is also returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' This method does not recheck TypeId. It counts whatever object prev.result holds.
            Dim prevObj As Object = accessor.prev.result.Obj

            ' prevObj is typed Object, so Count is bound late and looked up at run time on
            ' whatever COM object the previous step stored. If Obj is Nothing or has no Count
            ' member, the call throws here, not at compile time.
            Dim result As Object = prevObj.Count

            ' Count arrives still typed Object. Any conversion to the script's integer type is
            ' left to IntegerType.Result.
            accessor.result = IntegerType.Result(result)
            ' resolved becomes True only after result holds the wrapped count. If Count throws,
            ' this method leaves both fields untouched, so a failed step is never marked resolved.
            accessor.resolved = True
            ' The stored result is what gets returned, so the caller's value and accessor.result
            ' are the same object.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Gives scripts the item count of a pivot filters collection. It takes part only when the
    ''' previous result is typed ExcelPivotFiltersType.
    ''' </summary>
    Public Class action_pivotfilters_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' Only the attributes come from the caller. The name, input type id and output type id are
        ''' fixed here, so every instance of this action is bound to the same pair of types.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first type id here must equal the id CanHandle tests. The second is
            ' IntegerType.Id because Execute always produces an IntegerType result. Changing one
            ' side without the other makes the declared input or output disagree with what the
            ' action really accepts or returns.
            MyBase.New("pivotfilters", attributes, ExcelPivotFiltersType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the previous step's TypeId. The resolver, scope and context
        ''' arguments are not read, and neither is the wrapped object, so a matching id whose Obj is
        ''' Nothing still gets True here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only an exact TypeId match is accepted. Any other id returns False, including the id
            ' of another pivot collection type.
            If accessor.prev.result.TypeId = ExcelPivotFiltersType.Id Then
                ' True here tells the caller this action accepts the previous result. Execute
                ' reads the object without checking its type again.
                Return True
            End If
            ' Reached for every other TypeId, so the caller gets a plain refusal instead of an
            ' exception for an input this action does not take.
            Return False
        End Function

        ''' <summary>
        ''' An empty pivot filters collection yields 0. That 0 is stored and marked resolved like
        ''' any other count.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' accessor.prev must already hold an earlier step's result. If prev or its result is
            ' Nothing, this line throws before Count is ever looked up.
            Dim prevObj As Object = accessor.prev.result.Obj

            ' Worked example: a filters collection holding 4 entries gives Count = 4. That Integer
            ' comes back boxed as Object because the call is bound late.
            Dim result As Object = prevObj.Count

            ' The wrapped value replaces whatever accessor.result held before. From here on, the
            ' step's output is the IntegerType wrapper, not the filters collection.
            accessor.result = IntegerType.Result(result)
            ' Set only after the assignment above succeeds, so a step is never marked resolved
            ' while still holding its old result.
            accessor.resolved = True
            ' Returning accessor.result instead of a new wrap gives the caller the same instance
            ' that is stored on the accessor.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the entries of a pivot formulas collection. It is built the same way as the filters
    ''' action: a fixed type pair in the constructor, an exact id test in CanHandle, and a
    ''' late-bound Count in Execute.
    ''' </summary>
    Public Class action_pivotformulas_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Input and output ids follow the same rule as the pivot filters action: the input id
            ' must match the one in CanHandle, and the output stays IntegerType.Id.
            MyBase.New("pivotformulas", attributes, ExcelPivotFormulasType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only ExcelPivotFormulasType.Id passes. A previous result typed with a single pivot item
        ''' or field id is refused here even if its object has a Count member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFormulasType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute's result depends only on accessor.prev. The resolver, scope and context
        ''' parameters are part of the shared override signature and are not used in the body.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' If the object under the formulas id has no Count member, the late-bound lookup fails
            ' at run time here, and accessor.result and accessor.resolved are left as they were.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            ' With three formulas, accessor.result is IntegerType.Result(3), and that same object
            ' is what the caller gets back.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a pivot item list. The structure matches the other actions here, so changing the
    ''' shared pattern means editing each class separately.
    ''' </summary>
    Public Class action_pivotitemlist_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelPivotItemListType.Id is the input id CanHandle compares against, and
            ' IntegerType.Id matches the wrapper that Execute produces.
            MyBase.New("pivotitemlist", attributes, ExcelPivotItemListType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A list type and an items-collection type use different ids, so this action and the
            ' pivotitems action below never both claim the same previous result.
            If accessor.prev.result.TypeId = ExcelPivotItemListType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' An empty item list gives Count = 0. That 0 is wrapped, stored and marked resolved
            ' exactly like a positive count.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a pivot items collection. It differs from the item list action only in its name
    ''' string and its input type id.
    ''' </summary>
    Public Class action_pivotitems_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitems", attributes, ExcelPivotItemsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The exact equality means a new pivot collection type needs its own action class.
            ' This test will not match it.
            If accessor.prev.result.TypeId = ExcelPivotItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Count is read once and not cached. Running the step again reads the live collection
            ' again, so the value follows any change made in between.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts pivot line cells. It follows the same accept, count, wrap and resolve sequence as the
    ''' classes above.
    ''' </summary>
    Public Class action_pivotlinecells_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotlinecells", attributes, ExcelPivotLineCellsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Because the test keys on the previous step's id, this action can only follow a step
            ' that stored an ExcelPivotLineCellsType result.
            If accessor.prev.result.TypeId = ExcelPivotLineCellsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            Dim result As Object = prevObj.Count

            ' The raw count goes through IntegerType.Result before storage. Later steps see a
            ' script integer, not the boxed Object returned by the late-bound call.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts pivot lines, with the input id ExcelPivotLinesType.Id distinct from the line cells id
    ''' above.
    ''' </summary>
    Public Class action_pivotlines_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotlines", attributes, ExcelPivotLinesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Example: a collection with 2 lines gives 2. The step then stores
            ' IntegerType.Result(2) and returns it.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the pivot tables in the collection stored by the previous step.
    ''' </summary>
    Public Class action_pivottables_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottables", attributes, ExcelPivotTablesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the pivot tables collection id is accepted. A single pivot table's id does not
            ' match, so a step holding one table cannot be counted here.
            If accessor.prev.result.TypeId = ExcelPivotTablesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' A sheet with no pivot tables gives a collection whose Count is 0. The step then
            ' resolves to integer 0, not to an error.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a points collection. It takes input only under ExcelPointsType.Id and produces
    ''' IntegerType.
    ''' </summary>
    Public Class action_points_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("points", attributes, ExcelPointsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' The number is whatever Count the stored collection reports at this moment. For five
            ' points this is 5, wrapped on the next line.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts publish objects. It is wired by its fixed type pair like every action in this class
    ''' that has a shown constructor.
    ''' </summary>
    Public Class action_publishobjects_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Other ids fall through to False, leaving the caller to try a different action for
            ' that previous result.
            If accessor.prev.result.TypeId = ExcelPublishObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts query tables held by the previous step's result.
    ''' </summary>
    Public Class action_querytables_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTablesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' With no query tables present, Count is 0 and the step still resolves normally.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the cells of a single range result. The plural ranges collection is handled by the
    ''' next class.
    ''' </summary>
    Public Class action_range_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelRangeType is a separate id from ExcelRangesType below, so each of these two
            ' actions accepts only its own type.
            MyBase.New("range", attributes, ExcelRangeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only ExcelRangeType.Id matches. A result typed as the plural ranges collection is
            ' refused here and goes to action_ranges_count instead.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' For a range, Count is the number of cells, not rows or areas. For example, A1:C4
            ' gives 3 × 4 = 12. A range with more cells than a 32-bit Count can hold, such as a
            ' whole worksheet, makes Count raise an overflow error instead of returning.
            Dim result As Object = prevObj.Count

            ' For the 12-cell example above, this stores IntegerType.Result(12). The range object
            ' itself is no longer the step's result.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a ranges collection, taking only the plural range type id as input.
    ''' </summary>
    Public Class action_ranges_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ranges", attributes, ExcelRangesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Whatever the collection's Count reports is taken as is. No filtering or
            ' deduplication happens in this step.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a recent files collection. The name string and input id here are specific to that
    ''' collection type.
    ''' </summary>
    Public Class action_recentfiles_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' An empty list yields 0, which is stored and resolved like any other count.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts scenarios in the collection produced by the previous step.
    ''' </summary>
    Public Class action_scenarios_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' The late-bound call depends on the stored object actually exposing Count. The type
            ' id check in CanHandle is the only guard before this line.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the series in a series collection result.
    ''' </summary>
    Public Class action_seriescollection_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Counts the series in the collection the previous step produced. A collection with no
            ' series gives 0, not an error.
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Three series on a chart give Count = 3. The step then stores and returns
            ' IntegerType.Result(3).
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts server viewable items. It is structured like the other count actions.
    ''' </summary>
    Public Class action_serverviewableitems_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' The count covers whatever items the collection holds when this line runs. An empty
            ' collection gives 0.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the nodes of a shape nodes collection.
    ''' </summary>
    Public Class action_shapenodes_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Each node in the collection adds one to Count. Four nodes give 4, which becomes the
            ' step's integer result.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the shapes in a shape range. Its input id is separate from the shapes collection
    ''' handled next.
    ''' </summary>
    Public Class action_shaperange_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A shape range and a shapes collection have different ids, so each goes to its own
            ' action.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts a shapes collection, taking only ExcelShapesType.Id as input.
    ''' </summary>
    Public Class action_shapes_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' No shapes gives Count = 0, stored and resolved normally.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts the sheets collection stored by the previous step.
    ''' </summary>
    Public Class action_sheets_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The Sheets collection holds chart sheets as well as worksheets, so this count can be
            ' larger than the number of worksheets alone.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Example: a workbook with two worksheets and one chart sheet gives Count = 3 here.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Counts sheet views, taking only ExcelSheetViewsType.Id as input.
    ''' </summary>
    Public Class action_sheetviews_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheetviews", attributes, ExcelSheetViewsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetViewsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim prevObj As Object = accessor.prev.result.Obj

            ' Whatever Count the views collection reports becomes the step's integer result,
            ' including 0 when it is empty.
            Dim result As Object = prevObj.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Partial Public Class action_smarttagactions_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' The pair passed here declares smart tag actions as the input type and IntegerType as the
        ''' output, matching the pattern of every other action in this class.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name string, input id and output id given here define the action's input and
            ' output for the base class. Its Execute is declared in this class's partial
            ' counterpart.
            MyBase.New("smarttagactions", attributes, ExcelSmartTagActionsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
    End Class

End Class
