' Lets the script resolver evaluate "parent" on Excel wrapper results, with one nested action per
' source type, from shape nodes through table style elements. Each action's CanHandle compares the
' type id of the previous step's result with the single id that action was built for. Execute then
' takes that result's wrapped object, asks it for Parent through late binding, and stores the
' answer on the same accessor. The accessor is the only state passed between steps: the prior
' value is read from accessor.prev.result, and the new one is written to accessor.result with
' resolved set. Every action reports its output as the generic object type, so the parent is not
' re-typed as a specific Excel wrapper.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

#Region " shapenode.parent "

    Partial Public Class action_shapenode_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' Turns the object held by the previous step's result into its Parent, wrapped as a
        ''' generic object result. This method checks no type id itself, so whatever object reaches
        ''' it is asked for Parent.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Declaring the variable As Object makes the next member access late-bound. Parent is
            ' therefore looked up on the wrapped object at run time rather than checked by the
            ' compiler.
            Dim o As Object = accessor.prev.result.Obj
            ' If the wrapped object is Nothing or has no Parent member, this line throws at run
            ' time. The accessor is then left unchanged, because result and resolved are only
            ' assigned afterwards.
            Dim r = o.Parent
            ' Wrapping with ObjectType.Result means later steps see a generic object, whatever
            ' concrete type the parent actually has.
            accessor.result = ObjectType.Result(r)
            ' Set only after result is stored, so a step that throws above never leaves resolved
            ' true over a stale or empty result.
            accessor.resolved = True
            ' Returns the same wrapper now stored on the accessor, so a caller may use either the
            ' return value or accessor.result.
            Return accessor.result
        End Function

    End Class

#End Region

#Region " shapenodes.parent "

    ''' <summary>
    ''' Resolves "parent" when the previous step produced a shape nodes collection.
    ''' </summary>
    Public Class action_shapenodes_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name, input type id and output type id given here must stay in step with
            ' CanHandle, which tests the same ExcelShapeNodesType.Id, and with Execute, which
            ' produces an ObjectType result.
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact id equality is used. A result whose TypeId is ExcelShapeNodeType.Id (a single
            ' node, not the collection) fails this test and returns False.
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The collection object itself is asked for Parent, not any of its items.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " shaperange.parent "

    ''' <summary>
    ''' Handles "parent" for shape range results only.
    ''' </summary>
    Public Class action_shaperange_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelShapeRangeType.Id here and in CanHandle must match; changing one alone would
            ' register the action for a type it then refuses.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of type ExcelShapesType.Id returns False here, even though both
            ' wrap shapes; that case goes to the shapes action below.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Same late-bound lookup as the other actions: a shape range whose wrapped object has
            ' no Parent member throws here before anything is written to the accessor.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " shapes.parent "

    ''' <summary>
    ''' Handles "parent" for shapes collection results.
    ''' </summary>
    Public Class action_shapes_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelShapesType.Id; the shape range and shape node ids are handled by
            ' their own actions above.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The result is passed on as ObjectType, not as a shapes-specific type, so the next
            ' step in a chain matches against the generic object id.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " sheets.parent "

    ''' <summary>
    ''' Handles "parent" for sheets collection results.
    ''' </summary>
    Public Class action_sheets_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' If the previous step produced a sheets collection, TypeId equals ExcelSheetsType.Id
            ' and this returns True; a sheet views result gives False and is left to the next
            ' action.
            If accessor.prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Only the top-level object in accessor.prev.result is consulted; scope and context
            ' play no part in the value.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " sheetviews.parent "

    ''' <summary>
    ''' Handles "parent" for sheet views collection results.
    ''' </summary>
    Public Class action_sheetviews_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The registered name "sheetviews" and the id ExcelSheetViewsType.Id form one pair;
            ' renaming one without the other separates the lookup name from the type test.
            MyBase.New("sheetviews", attributes, ExcelSheetViewsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSheetViewsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' A failure on this late-bound call leaves accessor.resolved at whatever value it held
            ' before this action ran.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttag.parent "

    ''' <summary>
    ''' Handles "parent" for a single smart tag result.
    ''' </summary>
    Public Class action_smarttag_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches ExcelSmartTagType.Id only; the plural smart tags collection has its own id
            ' and its own action further down.
            If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Parent is read from the smart tag object itself, not from any collection that holds
            ' it.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttagaction.parent "

    ''' <summary>
    ''' Handles "parent" for a single smart tag action result.
    ''' </summary>
    Public Class action_smarttagaction_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The singular and plural smart tag action types are tested separately, so a result of
            ' ExcelSmartTagActionsType.Id returns False here.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Wrapped below as ObjectType, so the caller loses the specific type of whatever
            ' object Parent returns.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttagactions.parent "

    ''' <summary>
    ''' Handles "parent" for smart tag actions collection results.
    ''' </summary>
    Public Class action_smarttagactions_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagactions", attributes, ExcelSmartTagActionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous result's TypeId equals ExcelSmartTagActionsType.Id; no
            ' other id is accepted.
            If accessor.prev.result.TypeId = ExcelSmartTagActionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Runs only after CanHandle has accepted the type, because Execute repeats no check
            ' before the late-bound call.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttagoptions.parent "

    ''' <summary>
    ''' Handles "parent" for smart tag options results.
    ''' </summary>
    Public Class action_smarttagoptions_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagoptions", attributes, ExcelSmartTagOptionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact comparison against ExcelSmartTagOptionsType.Id; a plain smart tag result fails
            ' here.
            If accessor.prev.result.TypeId = ExcelSmartTagOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' If the wrapped object is Nothing, the late-bound access raises an exception instead
            ' of returning an empty parent.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttagrecognizer.parent "

    ''' <summary>
    ''' Handles "parent" for a single smart tag recognizer result.
    ''' </summary>
    Public Class action_smarttagrecognizer_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Distinct from the recognizers collection id, which is tested by the action that
            ' follows.
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Reads Parent from the recognizer object held by the previous result.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttagrecognizers.parent "

    ''' <summary>
    ''' Handles "parent" for smart tag recognizers collection results.
    ''' </summary>
    Public Class action_smarttagrecognizers_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for ExcelSmartTagRecognizersType.Id; a single recognizer result
            ' returns False.
            If accessor.prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The collection object is asked, not any recognizer inside it.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " smarttags.parent "

    ''' <summary>
    ''' Handles "parent" for smart tags collection results.
    ''' </summary>
    Public Class action_smarttags_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttags", attributes, ExcelSmartTagsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact match with ExcelSmartTagsType.Id passes; the single smart tag id is
            ' rejected here.
            If accessor.prev.result.TypeId = ExcelSmartTagsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The outcome is stored on the accessor through the same steps as every action in this
            ' class: result first, then resolved.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " sort.parent "

    ''' <summary>
    ''' Handles "parent" for sort results.
    ''' </summary>
    Public Class action_sort_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A result typed ExcelSortType.Id returns True. One typed ExcelSortFieldType.Id
            ' returns False and reaches the sort field action instead.
            If accessor.prev.result.TypeId = ExcelSortType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The value is late-bound, so a wrapped sort object lacking Parent fails here at run
            ' time, not when the code is built.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " sortfield.parent "

    ''' <summary>
    ''' Handles "parent" for a single sort field result.
    ''' </summary>
    Public Class action_sortfield_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Tests ExcelSortFieldType.Id only; the sort fields collection has its own id and
            ' action.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Parent is read from the sort field object stored on the previous result.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " sortfields.parent "

    ''' <summary>
    ''' Handles "parent" for sort fields collection results.
    ''' </summary>
    Public Class action_sortfields_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous TypeId is ExcelSortFieldsType.Id.
            If accessor.prev.result.TypeId = ExcelSortFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The collection object is asked for Parent, so the individual fields it holds are not
            ' touched.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " soundnote.parent "

    ''' <summary>
    ''' Handles "parent" for sound note results.
    ''' </summary>
    Public Class action_soundnote_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("soundnote", attributes, ExcelSoundNoteType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelSoundNoteType.Id; any other id returns False.
            If accessor.prev.result.TypeId = ExcelSoundNoteType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Like the other actions, the Parent value is wrapped without inspection, so a Nothing
            ' parent is stored as it stands.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " style.parent "

    ''' <summary>
    ''' Handles "parent" for a single style result.
    ''' </summary>
    Public Class action_style_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' ExcelStyleType.Id and ExcelStylesType.Id are separate ids, so the styles collection
            ' fails this test.
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Reads Parent from the style object held by the previous result.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " styles.parent "

    ''' <summary>
    ''' Handles "parent" for styles collection results.
    ''' </summary>
    Public Class action_styles_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous result's TypeId equals ExcelStylesType.Id.
            If accessor.prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The collection object itself is asked for Parent.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " tab.parent "

    ''' <summary>
    ''' Handles "parent" for tab results.
    ''' </summary>
    Public Class action_tab_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only ExcelTabType.Id passes; the type id is the sole input to this decision.
            If accessor.prev.result.TypeId = ExcelTabType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' A failure here propagates out of Execute, and accessor.result keeps its earlier
            ' value.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " tablestyle.parent "

    ''' <summary>
    ''' Handles "parent" for table style results.
    ''' </summary>
    Public Class action_tablestyle_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on ExcelTableStyleType.Id; a table style element result returns False
            ' and goes to the last action.
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Reads Parent from the table style object in the previous result.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

#Region " tablestyleelement.parent "

    ''' <summary>
    ''' Handles "parent" for table style element results.
    ''' </summary>
    Public Class action_tablestyleelement_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name, input id and ObjectType output id follow the same pattern as the other
            ' constructors in this class and must agree with CanHandle and Execute below.
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelTableStyleElementType.Id; the table style id itself is rejected
            ' here.
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' The last action in the set, with the same late-bound Parent lookup, result wrapping
            ' and resolved flag as the ones above.
            Dim r = o.Parent
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

End Class
