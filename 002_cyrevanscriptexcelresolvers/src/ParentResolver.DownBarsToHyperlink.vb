' Nested resolver actions carry out a "parent" step in a chain of element accessors, with one
' action for each kind of Excel object that may sit in the previous link. CanHandle accepts the
' step only when the previous accessor's result carries the action's source type id, which lets
' the resolver pick the matching action from many candidates. Execute then takes the object
' wrapped in that previous result and reads its Parent through late binding. It wraps the answer
' as a typed result, marks the accessor resolved and returns that same result. Most actions type
' the parent as a generic object, but the horizontal page break action types it as a worksheet.
Imports cyrevan.script.common

Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_downbars_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' This is the selection test for the down-bars step. It looks only at the type id of the
        ''' previous accessor's result, so the resolver, scope and context arguments play no part in
        ''' the decision.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match is exact id equality. A result whose TypeId belongs to any other Excel
            ' type, even a related one, is rejected and left for another action to claim.
            If accessor.prev.result.TypeId = ExcelDownBarsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' This runs once CanHandle has matched. Nothing here checks the type id again, so calling
        ''' it directly on another kind of result still attempts the Parent lookup.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Declaring the local As Object makes the next member access late-bound. It is
            ' resolved at run time against whatever object the previous step stored.
            Dim prev As Object = accessor.prev.result.Obj
            ' Under late binding, an object with no Parent member fails here at run time rather
            ' than at compile time. The returned value is passed on as it comes, without any check
            ' of its kind.
            Dim parent = prev.Parent

            ' The parent is wrapped under the generic object type id, so later steps in the chain
            ' see it as untyped rather than as a specific Excel type.
            accessor.result = ObjectType.Result(parent)
            ' Setting the flag marks this link as finished. The result is also kept on the
            ' accessor, which is where a following step reads it as its prev.result.
            accessor.resolved = True
            ' Returning the accessor's field rather than a separate local keeps the returned value
            ' identical to the state left on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This drop-lines variant follows the same flow as the down-bars action and differs only in
    ''' the type id it accepts.
    ''' </summary>
    Public Class action_droplines_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the step label, the attributes passed through
            ' unchanged, the source type id that CanHandle also tests, and ObjectType.Id as the
            ' declared output type, which matches the wrapper Execute uses.
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This id should stay equal to the source id given to the base constructor above,
            ' because both describe the same input kind.
            If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            ' As in the other generic actions, the result is typed as a plain object, so no
            ' drop-lines-specific step can be chained directly onto it by type id.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' This error variant matches its own id constant, which is separate from the one used by the
    ''' errors collection action further down.
    ''' </summary>
    Public Class action_error_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The first argument, "error", is the step label handed to the base class together
            ' with the input and output type ids.
            MyBase.New("error", attributes, ExcelErrorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The body is a copy of the shared parent logic. A change to that logic has to be repeated
        ''' in each copy in this class.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The error-bars variant accepts only results typed as error bars and hands back their parent
    ''' as a generic object.
    ''' </summary>
    Public Class action_errorbars_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The error-checking-options variant follows the same pattern. Its input id is the only thing
    ''' that sets it apart from its neighbours.
    ''' </summary>
    Public Class action_errorcheckingoptions_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' The Parent member is looked up by name at run time on whatever object the matched
            ' result holds. Its return value is not inspected before it is wrapped.
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The errors collection variant is independent of the single error action above. A script step
    ''' on an errors collection is routed here by its own type id.
    ''' </summary>
    Public Class action_errors_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errors", attributes, ExcelErrorsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The fill-format variant follows the same match, read-parent and wrap sequence as the others.
    ''' </summary>
    Public Class action_fillformat_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The filter and filters actions are registered separately with separate ids. A result of one
    ''' kind is never handled by the other's CanHandle unless the two id constants are equal.
    ''' </summary>
    Public Class action_filter_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filter", attributes, ExcelFilterType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The filters collection variant produces a generic object result, just like its singular
    ''' counterpart.
    ''' </summary>
    Public Class action_filters_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filters", attributes, ExcelFiltersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFiltersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The floor variant matches results carrying the floor type id.
    ''' </summary>
    Public Class action_floor_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            ' Every generic action in this class ends the same way: wrap as ObjectType, flag
            ' resolved, return the result.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The font variant takes a font result and gives its parent as an untyped object, so any
    ''' further navigation from that parent relies on actions that accept ObjectType.Id.
    ''' </summary>
    Public Class action_font_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The format-color variant follows the same pattern as the others, keyed on the format color
    ''' type id.
    ''' </summary>
    Public Class action_formatcolor_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The single format condition and the format conditions collection below are kept as two
    ''' actions, each keyed to its own id.
    ''' </summary>
    Public Class action_formatcondition_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The format-conditions collection variant also yields a generic object parent.
    ''' </summary>
    Public Class action_formatconditions_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The freeform-builder variant matches only results typed as a freeform builder.
    ''' </summary>
    Public Class action_freeformbuilder_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("freeformbuilder", attributes, ExcelFreeformBuilderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFreeformBuilderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The graphic variant follows the same match and parent lookup as the others.
    ''' </summary>
    Public Class action_graphic_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The gridlines variant follows the same pattern, keyed on the gridlines type id.
    ''' </summary>
    Public Class action_gridlines_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The group-shapes variant yields the collection's parent as a generic object.
    ''' </summary>
    Public Class action_groupshapes_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The high-low-lines variant is keyed on the HiLoLines type id.
    ''' </summary>
    Public Class action_hilolines_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Of the actions with a visible constructor, this horizontal page break action is the only one
    ''' whose output is declared and built as a worksheet rather than a generic object.
    ''' </summary>
    Public Class action_hpagebreak_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The declared output type here is ExcelWorksheetType.Id, and Execute uses the
            ' matching ExcelWorksheetType.Result, so the declared and actual result types agree. A
            ' following step that accepts worksheets can therefore match this result by id.
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelWorksheetType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreakType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            ' The worksheet wrapper is picked by this code, not by examining what Parent returned.
            ' The object read from Parent is simply treated as a worksheet from here on.
            accessor.result = ExcelWorksheetType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' This collection counterpart of the page break still wraps its parent as a generic object.
    ''' Only the single page break above yields a worksheet-typed result.
    ''' </summary>
    Public Class action_hpagebreaks_parent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim parent = prev.Parent

            ' Here the wrapper is ObjectType, unlike the worksheet wrapper in the single page
            ' break action just above. Keep that difference in mind when copying between the two.
            accessor.result = ObjectType.Result(parent)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_hyperlink_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' The hyperlink action registers under the label "hyperlink", with the hyperlink id as
        ''' input and ObjectType.Id as declared output.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match test is the same exact-id comparison used throughout, here against the
            ' hyperlink type id.
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then Return True
            Return False
        End Function

    End Class

End Class
