' Maps a resolved Excel object of one of many element types back to the application object it
' belongs to, so a resolution step can move from a sheet view, smart tag, sort, style, tab, table
' style or text frame to the application. The action classes share one pattern. Where a
' constructor is present, it passes the base class an element name, the attributes, the type id it
' accepts and the type id it produces. CanHandle compares the preceding step's result type id with
' the accepted id. Execute reads the Application member of the preceding step's wrapped object,
' stores the wrapped value on the accessor, marks the accessor resolved and returns that value.
' Most actions produce ExcelApplicationType results, but the texteffectformat and textframe2
' actions declare ObjectType instead.
Imports cyrevan.script.common

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_sheets_application
        Inherits ElementResolverAction
        ''' <summary>
        ''' Accepts the step only when the value resolved by the preceding element carries
        ''' ExcelSheetsType.Id. Any other type id falls through to False, including other Excel
        ''' collections. It dereferences accessor.prev.result directly, so both must already be set
        ''' before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelSheetsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Builds the result from the preceding step's wrapped object. Execute does not repeat the
        ''' type check, so run on a prev value that CanHandle would reject, it still reads
        ''' Application from whatever object is held there.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            ' Application is read from the object held in prev.result.Obj. In Excel's object model
            ' this member returns the Application object, whatever kind of element it is read
            ' from.
            Dim appObj = wkbObj.Application
            ' The result is stored on the accessor before resolved is set to True, so code that
            ' checks the flag finds the value already in place.
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            ' Returns the same wrapped value that was just stored, so the return value and
            ' accessor.result always agree.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same mapping for a SheetViews object: the previous step's sheet views resolve to their
    ''' application.
    ''' </summary>
    Public Class action_sheetviews_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments to the base constructor, in order: element name, attributes, accepted type
            ' id (SheetViews) and produced type id (application). The accepted id must match the
            ' one tested in CanHandle for the action to be consistent.
            MyBase.New("sheetviews", attributes, ExcelSheetViewsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Example: if the previous step produced a value tagged ExcelSheetViewsType.Id, this
            ' returns True. A value tagged ExcelSheetsType.Id returns False here, but True in
            ' action_sheets_application.
            If prev.result.TypeId = ExcelSheetViewsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            ' wkbObj is the local name used in every Execute in this class regardless of source
            ' type; here it holds the sheet views object, not a workbook.
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single SmartTag element to its application.
    ''' </summary>
    Public Class action_smarttag_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The name "smarttag" and ExcelSmartTagType.Id both refer to the singular element; the
            ' plural collection has its own action with its own id.
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' The match is by type id only, and the wrapped object itself is not inspected. Any
            ' value tagged ExcelSmartTagType.Id passes, whatever object it holds.
            If prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single SmartTagAction to its application; the SmartTagActions collection is handled
    ''' separately.
    ''' </summary>
    Public Class action_smarttagaction_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Singular and plural use distinct ids. A value tagged ExcelSmartTagActionsType.Id
            ' gives False here and True in action_smarttagactions_application.
            If prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            ' As in the other actions, the raw application object is wrapped through
            ' ExcelApplicationType.Result rather than stored as is.
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SmartTagActions collection to its application.
    ''' </summary>
    Public Class action_smarttagactions_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagactions", attributes, ExcelSmartTagActionsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Accepts only the collection's type id; individual actions are matched by
            ' action_smarttagaction_application.
            If prev.result.TypeId = ExcelSmartTagActionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SmartTagOptions object to its application.
    ''' </summary>
    Public Class action_smarttagoptions_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagoptions", attributes, ExcelSmartTagOptionsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Returns True only for ExcelSmartTagOptionsType.Id; every other id, including the
            ' other smart tag ids, yields False.
            If prev.result.TypeId = ExcelSmartTagOptionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single SmartTagRecognizer to its application.
    ''' </summary>
    Public Class action_smarttagrecognizer_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Recognizer and recognizers have separate ids, so exactly one of the two recognizer
            ' actions accepts a given value.
            If prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SmartTagRecognizers collection to its application.
    ''' </summary>
    Public Class action_smarttagrecognizers_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttagrecognizers", attributes, ExcelSmartTagRecognizersType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelSmartTagRecognizersType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            ' The collection object read here comes from the preceding step. This action creates
            ' no object; it only reads Application from the one already resolved.
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SmartTags collection to its application.
    ''' </summary>
    Public Class action_smarttags_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("smarttags", attributes, ExcelSmartTagsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Only values tagged ExcelSmartTagsType.Id are accepted; a single SmartTag goes to
            ' action_smarttag_application.
            If prev.result.TypeId = ExcelSmartTagsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a Sort object to its application.
    ''' </summary>
    Public Class action_sort_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Example trace: the previous step resolved a sort, so its TypeId is ExcelSortType.Id,
            ' this returns True, and Execute then yields the application wrapper.
            If prev.result.TypeId = ExcelSortType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SortField straight to its application. It is not routed through the sort or sort
    ''' fields actions on the way.
    ''' </summary>
    Public Class action_sortfield_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' The SortField id is distinct from both ExcelSortType.Id and ExcelSortFieldsType.Id,
            ' so a sort field is never accepted by either of those actions.
            If prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SortFields collection to its application.
    ''' </summary>
    Public Class action_sortfields_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sortfields", attributes, ExcelSortFieldsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelSortFieldsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            ' For the collection, Application is read from the collection object itself and not
            ' from any of its items.
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a SoundNote object to its application.
    ''' </summary>
    Public Class action_soundnote_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("soundnote", attributes, ExcelSoundNoteType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Returns True only for ExcelSoundNoteType.Id; no other object kind is accepted by
            ' this action.
            If prev.result.TypeId = ExcelSoundNoteType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single Style to its application.
    ''' </summary>
    Public Class action_style_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Example: a value resolved from a Style carries ExcelStyleType.Id, giving True here.
            ' A Styles collection gives False and is matched by action_styles_application instead.
            If prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a Styles collection to its application.
    ''' </summary>
    Public Class action_styles_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            ' The produced value is tagged through ExcelApplicationType, matching the
            ' ExcelApplicationType.Id declared in this class's constructor.
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a Tab object to its application.
    ''' </summary>
    Public Class action_tab_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tab", attributes, ExcelTabType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Accepts ExcelTabType.Id only.
            If prev.result.TypeId = ExcelTabType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single TableStyle to its application.
    ''' </summary>
    Public Class action_tablestyle_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' The table style family has four separate ids: TableStyle, TableStyleElement,
            ' TableStyleElements and TableStyles. Each is accepted by exactly one action in this
            ' class.
            If prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single TableStyleElement to its application.
    ''' </summary>
    Public Class action_tablestyleelement_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Only an element tagged ExcelTableStyleElementType.Id passes; the elements collection
            ' and the parent table style are rejected here.
            If prev.result.TypeId = ExcelTableStyleElementType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a TableStyleElements collection to its application.
    ''' </summary>
    Public Class action_tablestyleelements_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelements", attributes, ExcelTableStyleElementsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelTableStyleElementsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            ' The collection held by the previous step is read as is; its elements are not
            ' enumerated.
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a TableStyles collection to its application.
    ''' </summary>
    Public Class action_tablestyles_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("tablestyles", attributes, ExcelTableStylesType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' The plural ExcelTableStylesType.Id is checked here, not the singular
            ' ExcelTableStyleType.Id used by action_tablestyle_application.
            If prev.result.TypeId = ExcelTableStylesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a TextEffectFormat to its application, but types the result as ObjectType rather than
    ''' ExcelApplicationType.
    ''' </summary>
    Public Class action_texteffectformat_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The produced id here is ObjectType.Id. Execute wraps with ObjectType.Result to
            ' match, so changing one of these without the other would make the declared and
            ' produced types differ.
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            If prev.result.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            ' This uses ObjectType.Result, not ExcelApplicationType.Result, unlike the
            ' application-typed actions in this class. The stored result therefore carries the
            ' generic object type.
            accessor.result = ObjectType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a TextFrame to its application with an ExcelApplicationType result. The textframe2
    ''' action declares ObjectType instead.
    ''' </summary>
    Public Class action_textframe_application
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ExcelApplicationType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev
            ' Accepts ExcelTextFrameType.Id only. A TextFrame2 value has its own id and gives
            ' False here.
            If prev.result.TypeId = ExcelTextFrameType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev = accessor.prev
            Dim wkbObj = prev.result.Obj
            Dim appObj = wkbObj.Application
            ' The same read-wrap-store-flag sequence as the other application-typed actions. The
            ' only difference between these actions is the accepted type id.
            accessor.result = ExcelApplicationType.Result(appObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_textframe2_application
        Inherits ElementResolverAction
        ''' <summary>
        ''' Declares ObjectType.Id as the produced type, like texteffectformat, pairing the
        ''' "textframe2" name with ExcelTextFrame2Type.Id as the accepted source.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, ObjectType.Id)

        End Sub
    End Class

End Class
