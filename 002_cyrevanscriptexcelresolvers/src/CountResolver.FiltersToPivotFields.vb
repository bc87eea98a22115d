' Turns the item count of an Excel collection object into an integer script value. Each nested
' action binds one collection type id to IntegerType.Id through its base constructor, and each
' follows the same two-step contract. CanHandle accepts the accessor only when the previous link's
' result carries that exact type id. Execute then reads that result's object, gets its Count
' through late binding, stores the wrapped integer on the accessor and marks it resolved. The
' actions keep no state of their own: everything they read and write lives on the accessor passed
' in, so the accessor's prev link must already hold a result before either method runs.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.excel.impl
Imports cyrevan.script.common
Imports cyrevan.common
Imports cyrevan.shell

Partial Public Class CountResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Counts a filters collection: if the previous result holds a filters object whose Count is 4,
    ''' the accessor ends up with IntegerType.Result(4) as its result.
    ''' </summary>
    Public Class action_filters_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers under the key "filters", with ExcelFiltersType.Id as the input type and
            ' IntegerType.Id as the output type, in the same argument order every sibling action
            ' in this class uses.
            MyBase.New("filters", attributes, ExcelFiltersType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous result decides the match; resolver, scope and context
        ''' are ignored, so the same accessor gets the same answer wherever it is evaluated.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An exact id comparison: a value of any other Excel collection type is rejected here,
            ' even a closely related one.
            If accessor.prev.result.TypeId = ExcelFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the type check, so it should only be reached after CanHandle
        ''' returned True for this accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Obj is typed As Object, so Count is bound at run time; an object without a Count
            ' member raises an exception instead of producing a value.
            Dim ret As Object = obj.Count
            ' IntegerType.Result wraps the raw Count, so the next link in the chain sees an
            ' IntegerType value rather than a bare number.
            accessor.result = IntegerType.Result(ret)
            ' Set only after the result is stored, so anything that reads the flag finds the new
            ' result already in place.
            accessor.resolved = True
            ' Returns the same object just stored on the accessor, so callers can use either the
            ' return value or accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Counts format conditions; an empty set gives Count 0, which is stored and returned as an
    ''' ordinary integer result and not treated as a failure.
    ''' </summary>
    Public Class action_formatconditions_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the filters action, keyed on ExcelGroupShapesType.Id; only the key string and
    ''' type id differ between these classes, so any change to the counting logic has to be copied
    ''' into each of them.
    ''' </summary>
    Public Class action_groupshapes_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' If prev or prev.result is Nothing, this member access throws, so the accessor must
            ' arrive with its previous link already resolved.
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_hpagebreaks_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Example: a previous result holding a page-break collection with 2 entries leads
            ' Execute to store IntegerType.Result(2).
            MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Count is read when Execute runs, so the number reflects the collection at that
            ' moment; this action caches nothing between calls.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_hyperlinks_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinksType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The resolver, scope and context arguments are unused here as well; the whole computation
        ''' depends on accessor.prev.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_iconcriteria_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "iconcriteria" is paired with ExcelIconCriteriaType.Id; if the action is
            ' retargeted both must change together, because CanHandle compares against the type
            ' id, not the key.
            MyBase.New("iconcriteria", attributes, ExcelIconCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconCriteriaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single icon set object, separate from the iconsets action below; the two are told
    ''' apart only by ExcelIconSetType.Id versus ExcelIconSetsType.Id.
    ''' </summary>
    Public Class action_iconset_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a collection of icon sets; a value typed as a single icon set fails this CanHandle
    ''' and matches the iconset action above instead.
    ''' </summary>
    Public Class action_iconsets_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsets", attributes, ExcelIconSetsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_legendentries_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("legendentries", attributes, ExcelLegendEntriesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' ret stays As Object because the late-bound call returns Object; IntegerType.Result
            ' receives it without conversion.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_listcolumns_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle writes nothing to the accessor, so calling it more than once before Execute
        ''' has no side effects.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_listobjects_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' An exception from the late-bound Count call leaves Execute before accessor.result or
            ' accessor.resolved are assigned, so a failed count leaves the accessor's result and
            ' resolved flag unchanged.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_listrows_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Obj comes from the previous link, not from this accessor, so the collection counted
            ' is the value produced by the step before this one.
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_names_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Key "names" with ExcelNamesType.Id; a previous result holding 10 defined names comes
            ' back as IntegerType.Result(10).
            MyBase.New("names", attributes, ExcelNamesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNamesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' ODBC and OLE DB error collections get separate actions because each has its own type id;
    ''' neither action accepts the other's values.
    ''' </summary>
    Public Class action_odbcerrors_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcerrors", attributes, ExcelODBCErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelODBCErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_oledberrors_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Paired with ExcelOLEDBErrorsType.Id, so only values carrying exactly that id reach
            ' this action's Execute.
            MyBase.New("oledberrors", attributes, ExcelOLEDBErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_oleobjects_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like the others, Execute both assigns accessor.result and returns it; dropping either
        ''' assignment would leave the accessor out of step with the returned value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pages_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Key "pages" with ExcelPagesType.Id; the input and output ids passed here are the
            ' only things this action declares about itself.
            MyBase.New("pages", attributes, ExcelPagesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPagesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_panes_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("panes", attributes, ExcelPanesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for ExcelPanesType.Id; any other id, including the id of a single
            ' pane type if one exists, falls through to False.
            If accessor.prev.result.TypeId = ExcelPanesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' A pane collection with 1 pane gives Count 1 and so IntegerType.Result(1); the
            ' wrapped value carries the count without any offset or adjustment.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_parameters_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameters", attributes, ExcelParametersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Checks only the id; the parameter collection's contents are not inspected until
            ' Execute reads Count.
            If accessor.prev.result.TypeId = ExcelParametersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_phonetics_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Phonetics uses the same late-bound Count read; whatever number the object reports is
            ' passed on unchanged.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotcaches_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcaches", attributes, ExcelPivotCachesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelPivotCachesType.Id is accepted; a pivot fields
            ' value goes to the pivotfields action instead.
            If accessor.prev.result.TypeId = ExcelPivotCachesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Count is read once per Execute call; two calls on accessors pointing at the same
            ' pivot cache collection each read it again.
            Dim ret As Object = obj.Count
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_pivotfields_count
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The class is declared Partial, so more of its members may come from other
            ' declarations of action_pivotfields_count; this constructor fixes its key as
            ' "pivotfields" and its input type as ExcelPivotFieldsType.Id.
            MyBase.New("pivotfields", attributes, ExcelPivotFieldsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The same exact-id test as the other actions: only a previous result typed
            ' ExcelPivotFieldsType.Id is accepted.
            If accessor.prev.result.TypeId = ExcelPivotFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class

End Class
