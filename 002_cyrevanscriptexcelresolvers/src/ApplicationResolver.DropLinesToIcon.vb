' Lets a script step from a result of one of many Excel object kinds up to the Excel application
' that owns it. Each nested action passes its base constructor a name string, the type id it
' accepts and the type id it produces. CanHandle accepts only when the previous step in the
' accessor chain carries the accepted type id. Execute then reads the wrapped object's Application
' property, wraps it with the produced type's Result factory, stores it on the accessor and flags
' the accessor resolved. The actions keep no state of their own, so everything flows through the
' accessor passed in, and the fill-format action alone produces a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_droplines_application : Inherits ElementResolverAction
        ''' <summary>
        ''' Only the type id of the previous step's result decides the match, and resolver, scope
        ''' and context are ignored, so the same previous result always gets the same answer. Both
        ''' accessor.prev and its result are dereferenced without a check, so they must be present
        ''' before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The type id is not checked again here, so this relies on CanHandle having accepted
        ''' first. For example, if the previous step yielded a drop-lines result, that object's
        ''' Application is wrapped as an Excel application result and becomes this step's result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The brackets around Obj only escape the identifier and do not change which member is
            ' read.
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            ' The value is built through the same kind of Result factory that produced
            ' accessor.prev.result, so a later step can test its TypeId in the same way this
            ' action's CanHandle does.
            accessor.result = ExcelApplicationType.Result(comObj)
            ' The flag is raised only after result has been assigned, so an accessor marked
            ' resolved never still holds the value from before this step.
            accessor.resolved = True
            ' Returning the stored field instead of a local keeps the returned value and
            ' accessor.result identical.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Accepts error results, and the constructor and CanHandle must name the same type id. If they
    ''' differ, the action is registered for one type but matches another.
    ''' </summary>
    Public Class action_error_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the name string, the shared attributes, the accepted type id, and
            ' the produced type id, which matches what Execute wraps.
            MyBase.New("error", attributes, ExcelErrorType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A previous result of any other type id falls through to False, leaving the step to
            ' whichever other action accepts it.
            If accessor.prev.result.TypeId = ExcelErrorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            ' The owning application is read from the error object itself and not from the scope
            ' or context, so the result depends only on the previous step's value.
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same pattern for error-bars results, with the plural collection type handled by its own type
    ''' id rather than by a shared one.
    ''' </summary>
    Public Class action_errorbars_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test is exact equality on the type id, so a result of a related but distinct
            ' type, such as a single error, is not accepted here.
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps error-checking-options results to the application, following the same accept-then-wrap
    ''' sequence as its siblings.
    ''' </summary>
    Public Class action_errorcheckingoptions_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute runs whatever the previous result held, since the type was already confirmed by
        ''' CanHandle. If Application cannot be read on the wrapped object, the resulting exception
        ''' propagates and resolved stays unset.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles the errors collection, which is a separate type id from the single error handled
    ''' above, so both need their own action.
    ''' </summary>
    Public Class action_errors_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errors", attributes, ExcelErrorsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            ' The produced result carries ExcelApplicationType, matching the fourth constructor
            ' argument, so a following step that expects an application can accept it.
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Unlike its siblings, this action declares ObjectType.Id as its produced type and wraps with
    ''' ObjectType.Result. A later action that matches only on ExcelApplicationType.Id will
    ''' therefore not accept what this step yields.
    ''' </summary>
    Public Class action_fillformat_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The fourth argument, ObjectType.Id, and the factory used in Execute agree, which
            ' keeps the registered output type consistent with the value actually stored.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            ' For example, with a fill-format result in prev, this yields an ObjectType result
            ' around that object's Application, whereas a font result would yield an Excel
            ' application result.
            accessor.result = ObjectType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Single filter results are accepted here, and the filters collection below is matched
    ''' separately by its own type id.
    ''' </summary>
    Public Class action_filter_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filter", attributes, ExcelFilterType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFilterType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            ' The Application property is read on the underlying wrapped object and not on the
            ' result wrapper, which is why [Obj] is taken first.
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles the filters collection and produces the same application type as the single-filter
    ''' action, so both paths converge on one result type.
    ''' </summary>
    Public Class action_filters_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filters", attributes, ExcelFiltersType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFiltersType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a chart floor result to its application. Resolver, scope and context are passed through
    ''' unused, as in every action here.
    ''' </summary>
    Public Class action_floor_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' If the previous result wraps Nothing, reading Application on it fails before
            ' accessor.result is touched, so no partial state is written.
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Font results step up to the application in the same way, so a script can reach
    ''' application-level members from a font.
    ''' </summary>
    Public Class action_font_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            ' Only the owner is taken, and nothing of the font itself is carried into the new
            ' result.
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps format-color results to the application using the shared three-step Execute sequence of
    ''' read, wrap and flag.
    ''' </summary>
    Public Class action_formatcolor_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' A single format condition is accepted here, and the plural collection is handled by the next
    ''' action.
    ''' </summary>
    Public Class action_formatcondition_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returning True here commits the step to this action's Execute, so the type id tested
            ' must be exactly the one passed to the constructor.
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles the format-conditions collection, mirroring the single-condition action apart from
    ''' the type id.
    ''' </summary>
    Public Class action_formatconditions_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps freeform-builder results to the application, and its output is the Excel application
    ''' type like most siblings.
    ''' </summary>
    Public Class action_freeformbuilder_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("freeformbuilder", attributes, ExcelFreeformBuilderType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFreeformBuilderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Graphic results step up to the application, and their CanHandle and constructor both name
    ''' ExcelGraphicType.Id.
    ''' </summary>
    Public Class action_graphic_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            ' Any object whose previous result carried this type id is assumed to expose
            ' Application, and nothing here verifies that beyond the type id test.
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps gridline results to the application using the same accept-then-wrap pattern.
    ''' </summary>
    Public Class action_gridlines_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The group-shapes collection is matched by its own type id and yields an Excel application
    ''' result.
    ''' </summary>
    Public Class action_groupshapes_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps high-low line results to the application, and the accepted type id is
    ''' ExcelHiLoLinesType.Id exactly as spelled.
    ''' </summary>
    Public Class action_hilolines_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' A single horizontal page break is handled here, and the plural collection is handled by the
    ''' next action.
    ''' </summary>
    Public Class action_hpagebreak_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreakType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The horizontal page-breaks collection gets its own action, since matching is per type id and
    ''' the single-break action will not accept it.
    ''' </summary>
    Public Class action_hpagebreaks_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            ' The owner is read from the collection object itself, so an empty collection still
            ' yields its application.
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Maps a single hyperlink result to the application.
    ''' </summary>
    Public Class action_hyperlink_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The hyperlinks collection is matched separately from the single hyperlink above, and both
    ''' end in the same application result type.
    ''' </summary>
    Public Class action_hyperlinks_application : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, ExcelApplicationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.[Obj]
            Dim comObj = obj.Application
            accessor.result = ExcelApplicationType.Result(comObj)
            ' Setting resolved marks this step as finished with accessor.result as its value,
            ' ending the hop from hyperlinks to application.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Partial Public Class action_icon_application : Inherits ElementResolverAction
        ''' <summary>
        ''' Registers the icon action with the name string, the icon type id as the accepted type
        ''' and the Excel application type id as the produced type.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("icon", attributes, ExcelIconType.Id, ExcelApplicationType.Id)
        End Sub
    End Class

End Class
