' Script-engine actions that resolve an indexed access on an Excel collection-like value, such as
' a range, shape or sheet collection, into the element at that index. Each nested action gives its
' base class a name, the attributes, and two type ids. Its CanHandle accepts only when the
' previous element in the accessor chain resolved to the first type id. Its Execute takes that
' previous result's object, parses the index parameters with ScriptUtils.ParseAccessorParam, calls
' Item, and wraps the value with the second type's Result. It then marks the accessor resolved, so
' the returned value can feed the next step of the chain.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Partial Public Class ItemResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles indexing on a range value. It is the only action here that accepts either one or two
    ''' index parameters and that also supports assignment as well as reading.
    ''' </summary>
    Class action_range_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            ' The first type id is the one CanHandle compares against, and the second matches
            ' ObjectType.Result used for reads in Execute, so changing one of them means changing
            ' the matching code too.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Acceptance depends only on the type id of the preceding result. The resolver, scope and
        ''' context arguments are not consulted, and any other type id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment branch. The assigned value is taken from accessor.value.AnyVal, passed
            ' through ScriptUtils.UndoubleQuotes and held as a String, so Item always receives a
            ' String whatever kind of value the script supplied.
            If accessor.isSettingValue Then

                Dim scrsetval As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                ' With one parameter the write goes to Item with a single parsed index, for
                ' example a script index that parses to 3 writes to Item(3).
                If accessor.Has1Params Then
                    Dim obj = accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    obj.Item(p1) = scrsetval

                    ' After a write the result stays the previous range rather than the written
                    ' value, so the chain keeps operating on the same range object.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True

                ElseIf accessor.Has2Params Then
                    Dim obj = accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    obj.Item(p1, p2) = scrsetval

                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                End If
            Else
                ' Read branch, with the same one-then-two parameter order as the assignment
                ' branch.
                If accessor.Has1Params Then
                    Dim obj = accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim ret1 = obj.Item(p1)
                    ' The read value is wrapped as the generic ObjectType, not as a range type, so
                    ' a further step in the chain is matched against ObjectType.Id rather than
                    ' ExcelRangeType.Id.
                    accessor.result = ObjectType.Result(ret1)
                    accessor.resolved = True

                ElseIf accessor.Has2Params Then
                    Dim obj = accessor.prev.result.Obj
                    Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                    Dim ret2 = obj.Item(p1, p2)
                    accessor.result = ObjectType.Result(ret2)
                    accessor.resolved = True
                End If
            End If
            ' When neither parameter check succeeds, result and resolved are left untouched, so
            ' the returned value is whatever accessor.result held on entry.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Indexes into a ranges collection. Its element is wrapped with ExcelRangeType.Result, the
    ''' same type whose id action_range_item checks in CanHandle.
    ''' </summary>
    Class action_ranges_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("ranges", attributes, ExcelRangesType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only param1 is parsed and isSettingValue is not examined, so every call here performs a
        ''' single-index read and sets resolved to True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            ' Wrapping with ExcelRangeType rather than ObjectType keeps the element typed as a
            ' range for the following accessor step.
            accessor.result = ExcelRangeType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on a recent-files collection, returning an ExcelRecentFileType-wrapped
    ''' item; same read-only pattern as the ranges action.
    ''' </summary>
    Class action_recentfiles_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, ExcelRecentFileType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFilesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The parsed param1 goes straight to Item; whatever ParseAccessorParam produces, whether a
        ''' number or a name, is what the collection sees.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelRecentFileType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on a scenarios collection; the element is wrapped as ExcelScenarioType.
    ''' </summary>
    Class action_scenarios_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ExcelScenarioType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' No parameter-count check is made before param1 is read, so this relies on the accessor
        ''' carrying at least one parameter.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelScenarioType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on a series collection; each element is wrapped as ExcelSeriesType.
    ''' </summary>
    Class action_seriescollection_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ExcelSeriesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same sequence as the other single-index actions: take the previous object, parse param1,
        ''' call Item, wrap, mark resolved, return.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelSeriesType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on server-viewable items. The element is wrapped as the generic
    ''' ObjectType, so no Excel-specific type id is attached to it.
    ''' </summary>
    Class action_serverviewableitems_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Because the result is ObjectType, later steps on this value are resolved through
        ''' whichever actions accept ObjectType.Id.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ObjectType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on shape nodes, returning an ExcelShapeNodeType-wrapped node.
    ''' </summary>
    Class action_shapenodes_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, ExcelShapeNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Assignment to an indexed shape node is not branched on here; the code always reads
        ''' Item(p1).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelShapeNodeType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on a shape range. Its element is wrapped as ExcelShapeType, the same
    ''' output type as the shapes action below, so both yield values of one type id.
    ''' </summary>
    Class action_shaperange_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The index is applied to the shape range object itself, and the wrapped element replaces
        ''' the previous result for the next chain step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelShapeType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Single-index read on a shapes collection; its output type matches action_shaperange_item's.
    ''' </summary>
    Class action_shapes_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Same read sequence as the shape range action; only the registered name and accepted
        ''' input type id differ.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelShapeType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on a sheets collection. Elements come back as ObjectType, so
    ''' worksheet-specific actions keyed on another type id will not match the result.
    ''' </summary>
    Class action_sheets_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The parsed param1 is passed unchanged to Item on the sheets object, and the value is
        ''' wrapped without inspecting what kind of sheet it is.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ObjectType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on sheet views, also returning the generic ObjectType.
    ''' </summary>
    Class action_sheetviews_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("sheetviews", attributes, ExcelSheetViewsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetViewsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Resolved is set to True unconditionally after the read, so no other handling path runs
        ''' on this accessor step once this code completes.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ObjectType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on smart tag actions, wrapped as ExcelSmartTagActionType.
    ''' </summary>
    Class action_smarttagactions_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("smarttagactions", attributes, ExcelSmartTagActionsType.Id, ExcelSmartTagActionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagActionsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Takes the same read-only path as the other collection actions, with an
        ''' ExcelSmartTagActionType wrapper on the element.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelSmartTagActionType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single-index read on smart tag recognizers, wrapped as ExcelSmartTagRecognizerType.
    ''' </summary>
    Class action_smarttagrecognizers_item : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, ExcelSmartTagRecognizerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Returns the same object it stores in accessor.result, so callers can use either the
        ''' return value or the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret0 = obj.Item(p1)

            accessor.result = ExcelSmartTagRecognizerType.Result(ret0)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Partial Class action_sortfields_item : Inherits ElementResolverAction

        ''' <summary>
        ''' Declared Partial, so this class may carry further members elsewhere; the constructor
        ''' registers "sortfields" with ExcelSortFieldsType as input and ExcelSortFieldType as
        ''' element type.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, ExcelSortFieldType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding result carries ExcelSortFieldsType.Id, following the
        ''' same rule as the other actions.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSortFieldsType.Id Then Return True
            Return False
        End Function
    End Class

End Class
