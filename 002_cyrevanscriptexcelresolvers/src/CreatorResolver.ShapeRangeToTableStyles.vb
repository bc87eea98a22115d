' Defines a set of resolver actions, nested in CreatorResolver, that each take one specific Excel
' object type in a script element chain and produce that object's Creator value. Each action gives
' the ElementResolverAction base a name, a source type id and ExcelXlCreatorType.Id as the result
' type id. CanHandle accepts a step only when the previous step's result carries exactly that
' source type id. Execute then reads the previous step's wrapped object, calls Creator on it
' late-bound, wraps the return as an ExcelXlCreatorType result and marks the accessor resolved.
' The shared state is the accessor passed along the chain: CanHandle only reads it, Execute writes
' result and resolved on it, and Execute does no type check of its own.
Imports cyrevan.script.common

Partial Class CreatorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles a step whose previous result is a shape range. The actions below repeat this
    ''' constructor, CanHandle and Execute shape, each with its own name and source type id.
    ''' </summary>
    Public Class action_shaperange_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' The type ids given to the base follow a fixed pattern: the first is the id CanHandle
        ''' compares against, and the second is ExcelXlCreatorType.Id, the type Execute wraps its
        ''' value as.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' The test is exact id equality, so a previous result of any other type, including
            ' ExcelShapesType, is rejected. Reading accessor.prev.result throws if prev or its
            ' result is Nothing, because it is dereferenced before any comparison.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            ' Obj is the raw object inside the previous result; declaring it As Object makes the
            ' next call late-bound.
            Dim obj As Object = accessor.prev.result.Obj
            ' Late binding looks Creator up by name at runtime, so a missing member raises
            ' MissingMemberException. Neither that nor any exception from the underlying object is
            ' caught here.
            Dim o As Object = obj.Creator()
            ' Wrapping tags the value with ExcelXlCreatorType.Id, so a following step's CanHandle
            ' can test it the same way this action tests its input.
            accessor.result = ExcelXlCreatorType.Result(o)
            ' resolved is raised only after result holds the new value, so the accessor never
            ' shows resolved alongside an unset result from this step.
            accessor.resolved = True
            ' Returns the same object just stored on the accessor, so a caller can read it from
            ' either place.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Covers the Shapes collection. Its source id is ExcelShapesType.Id, not the shape-range id
    ''' used above, so the two actions accept disjoint inputs.
    ''' </summary>
    Public Class action_shapes_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: if the previous TypeId equals ExcelShapesType.Id, this returns True; if it
            ' equals ExcelShapeRangeType.Id, it falls through to False and the shape-range action
            ' accepts that step instead.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is called on the collection object itself, not on any item within it.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the Sheets collection. The source ids in this file are all distinct, so no two of
    ''' these actions accept the same previous type.
    ''' </summary>
    Public Class action_sheets_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' If the previous result were Nothing, this line would throw before any comparison.
            ' The same holds for every CanHandle in this file.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' Execute repeats no check of the previous type; a call made without CanHandle still
            ' runs Creator on whatever object is there.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a sheet views object, kept apart from the Sheets action by its own type id.
    ''' </summary>
    Public Class action_sheetviews_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sheetviews", attributes, ExcelSheetViewsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' A result tagged ExcelSheetsType.Id fails this test even though the names are close;
            ' only ExcelSheetViewsType.Id passes.
            If accessor.prev.result.TypeId = ExcelSheetViewsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The previous result is only read here; its wrapper and object are left unchanged.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single smart tag. action_smarttags_creator further down takes the collection
    ''' type, and the two ids never overlap.
    ''' </summary>
    Public Class action_smarttag_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' The If block returns the same Boolean the comparison yields; True only for
            ' ExcelSmartTagType.Id.
            If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' The output id is the same ExcelXlCreatorType.Id as every sibling, so chains from any
            ' of these sources converge on one result type.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for one smart tag action; the plural collection is handled by the next class.
    ''' </summary>
    Public Class action_smarttagaction_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: a previous TypeId of ExcelSmartTagActionsType.Id (plural) yields False here
            ' and True in action_smarttagactions_creator.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' Each run calls Creator again and overwrites accessor.result; no earlier result is
            ' reused.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the smart tag actions collection.
    ''' </summary>
    Public Class action_smarttagactions_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagactions", attributes, ExcelSmartTagActionsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Only ExcelSmartTagActionsType.Id is accepted; the singular
            ' ExcelSmartTagActionType.Id goes to the previous class.
            If accessor.prev.result.TypeId = ExcelSmartTagActionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            ' Execute does not read resolved before setting it, so running it on an
            ' already-resolved accessor simply overwrites result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the smart tag options object.
    ''' </summary>
    Public Class action_smarttagoptions_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagoptions", attributes, ExcelSmartTagOptionsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts exactly ExcelSmartTagOptionsType.Id; there is no fallback for related smart
            ' tag types.
            If accessor.prev.result.TypeId = ExcelSmartTagOptionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' Whatever Creator returns is handed to ExcelXlCreatorType.Result as it is, with no
            ' conversion at this point.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single smart tag recognizer; the recognizers collection has its own class
    ''' below.
    ''' </summary>
    Public Class action_smarttagrecognizer_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: with ExcelSmartTagRecognizerType.Id this returns True; with
            ' ExcelSmartTagRecognizersType.Id it returns False.
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' The call is resolved against the runtime type of obj, so any object that exposes
            ' Creator works here, whatever its declared type.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the smart tag recognizers collection.
    ''' </summary>
    Public Class action_smarttagrecognizers_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Tests the plural id ExcelSmartTagRecognizersType.Id, the counterpart of the singular
            ' check in the class above.
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            ' The accessor is shared with the caller, so setting resolved here is visible outside
            ' once Execute returns.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the smart tags collection, the plural partner of action_smarttag_creator.
    ''' </summary>
    Public Class action_smarttags_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttags", attributes, ExcelSmartTagsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Matches ExcelSmartTagsType.Id alone; a single smart tag result is rejected.
            If accessor.prev.result.TypeId = ExcelSmartTagsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' Because the result is tagged with ExcelXlCreatorType.Id, a further step after this
            ' one has to accept that id, not ExcelSmartTagsType.Id.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a sort object. It is the first of three related classes: sort, sort field and
    ''' sort fields.
    ''' </summary>
    Public Class action_sort_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: ExcelSortType.Id gives True here; ExcelSortFieldType.Id and
            ' ExcelSortFieldsType.Id give False and are taken by the next two classes.
            If accessor.prev.result.TypeId = ExcelSortType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is called on the sort object taken from the previous result, not on any sort
            ' field.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single sort field.
    ''' </summary>
    Public Class action_sortfield_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Requires ExcelSortFieldType.Id exactly; the collection id ExcelSortFieldsType.Id
            ' does not pass.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' The previous result stays in accessor.prev; only accessor.result is replaced.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the sort fields collection.
    ''' </summary>
    Public Class action_sortfields_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Passes only for ExcelSortFieldsType.Id, the last of the three sort-related ids in
            ' this file.
            If accessor.prev.result.TypeId = ExcelSortFieldsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            ' Marking the accessor resolved comes after the assignment, in the same order as every
            ' Execute in this file.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a sound note object.
    ''' </summary>
    Public Class action_soundnote_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("soundnote", attributes, ExcelSoundNoteType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts ExcelSoundNoteType.Id and nothing else.
            If accessor.prev.result.TypeId = ExcelSoundNoteType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' If the late-bound call throws, the exception propagates before result or resolved
            ' are touched, so the accessor keeps its earlier values.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single style; the styles collection is handled by the next class.
    ''' </summary>
    Public Class action_style_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: a result tagged ExcelStyleType.Id returns True; one tagged
            ' ExcelStylesType.Id returns False.
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is looked up on the style object at runtime, so no compile-time check ties
            ' obj to a style type.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the styles collection.
    ''' </summary>
    Public Class action_styles_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Only ExcelStylesType.Id passes; a single style goes to action_style_creator.
            If accessor.prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' The value from Creator is wrapped the same way as from a single style, so later
            ' steps cannot tell the two sources apart by type id.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a tab object.
    ''' </summary>
    Public Class action_tab_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Accepts exactly ExcelTabType.Id. Despite the shared prefix, table style ids do not
            ' match here.
            If accessor.prev.result.TypeId = ExcelTabType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            ' After this, the accessor reports resolved with the Creator value as its result for
            ' this step.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single table style, first of four related classes: table style, element,
    ''' elements and table styles.
    ''' </summary>
    Public Class action_tablestyle_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Example: ExcelTableStyleType.Id returns True; the element, elements and plural table
            ' styles ids each return False.
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            ' The wrapped value replaces any previous accessor.result, whatever its type.
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for a single table style element.
    ''' </summary>
    Public Class action_tablestyleelement_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Requires ExcelTableStyleElementType.Id; the elements collection id is rejected.
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Creator is called on the element object itself, not on the table style that may
            ' contain it.
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Action for the table style elements collection.
    ''' </summary>
    Public Class action_tablestyleelements_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelements", attributes, ExcelTableStyleElementsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' Only the plural ExcelTableStyleElementsType.Id passes, separating this from the
            ' single element action above.
            If accessor.prev.result.TypeId = ExcelTableStyleElementsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            Dim o As Object = obj.Creator()
            accessor.result = ExcelXlCreatorType.Result(o)
            ' Setting resolved after result follows the same order as the other actions in this
            ' file.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Partial Public Class action_tablestyles_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Action for the table styles collection, with ExcelTableStylesType.Id as its source and
        ''' ExcelXlCreatorType.Id as its result id, like its siblings.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(
            ByVal resolver As IElementResolver,
            ByVal scope As Scope,
            ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Boolean

            ' True only for ExcelTableStylesType.Id; the singular table style id is taken by
            ' action_tablestyle_creator.
            If accessor.prev.result.TypeId = ExcelTableStylesType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class
End Class
