' Turns an already resolved Excel object into the value of its Creator property, with one small
' action class for each kind of source object, all nested inside CreatorResolver. Each action's
' constructor passes a keyword, the type id it accepts and the type id it produces to
' ElementResolverAction. CanHandle compares the previous step's result type against the accepted
' id. Execute reads Creator from the previous result's object, wraps it with the matching type's
' Result helper, stores it on the accessor, marks the accessor resolved and returns the stored
' value. Every Execute here except fillformat's wraps the value as ExcelXlCreatorType; fillformat
' wraps it as IntegerType.
Imports System
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Partial Public Class CreatorResolver
        Inherits AbstractExcelResolver

    Partial Public Class action_downbars_creator
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Takes the object wrapped by the previous step and reads its Creator. The wrapped result
        ''' is stored on the accessor before resolved is set, and that same stored value is
        ''' returned. The resolver, scope and context arguments are not read, so the outcome depends
        ''' only on accessor.prev.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            ' obj is declared Object, so Creator is found by late binding at run time, which
            ' Visual Basic allows only with Option Strict Off. An object that has no Creator
            ' member raises its error here, not at compile time.
            Dim a As [Object] = obj.Creator
            ' The result is stored before resolved is set to True. If Result throws, the accessor
            ' is never marked resolved.
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Maps a drop-lines result to its Creator. The class declares no fields, so everything it
    ''' reads or writes lives on the accessor passed into each call.
    ''' </summary>
    Public Class action_droplines_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The third argument is the same id that CanHandle tests. The fourth names the type
            ' whose Result helper wraps Execute's output. Change all three places together, or the
            ' declared output type and the actual one will disagree.
            MyBase.New("droplines", attributes, ExcelDropLinesType.Id, ExcelXlCreatorType.Id)

        End Sub

        ''' <summary>
        ''' Answers from accessor.prev.result.TypeId alone. For example, a previous result tagged
        ''' ExcelDropLinesType.Id gives True, while one tagged ExcelFontType.Id gives False, so this
        ''' action declines it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' prev and prev.result are both dereferenced without a null check. The method
            ' therefore assumes an earlier step has produced a result.
            If accessor.prev.result.TypeId = ExcelDropLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the type test. It depends on running only where CanHandle
        ''' returned True; otherwise the late-bound Creator lookup runs against whatever object
        ''' prev.result holds.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles results tagged ExcelErrorType.Id. The error, errors and errorbars actions each test
    ''' their own type id, so none of them claims another's input as long as those ids differ.
    ''' </summary>
    Public Class action_error_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("error", attributes, ExcelErrorType.Id, ExcelXlCreatorType.Id)

        End Sub

        ''' <summary>
        ''' Returns True only when the previous result's TypeId equals ExcelErrorType.Id; any other
        ''' id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The Creator value is passed to the wrapper unchanged. This class does no conversion or
        ''' validation, so later steps receive whatever the underlying object returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The error-bars variant. Its input must carry ExcelErrorBarsType.Id, and its output is tagged
    ''' ExcelXlCreatorType.Id, like most of its siblings.
    ''' </summary>
    Public Class action_errorbars_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ExcelXlCreatorType.Id)

        End Sub

        ''' <summary>
        ''' Ids are compared with =, so they match by value. A result tagged with any id other than
        ''' ExcelErrorBarsType.Id makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' After success, accessor.result holds the wrapped Creator and accessor.resolved is True.
        ''' If the late-bound read throws, this method has changed neither.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Accepts error-checking-options results. Its CanHandle tests only
    ''' ExcelErrorCheckingOptionsType.Id and never the keyword, so it works independently of the
    ''' error and errors actions despite the shared prefix.
    ''' </summary>
    Public Class action_errorcheckingoptions_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same three steps as its siblings: read Creator late-bound, wrap it as
        ''' ExcelXlCreatorType, then flag the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The plural counterpart of the error action. Both produce ExcelXlCreatorType results and
    ''' differ only in keyword and accepted type id.
    ''' </summary>
    Public Class action_errors_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("errors", attributes, ExcelErrorsType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A result tagged ExcelErrorType.Id is not matched here unless its id happens to equal
            ' ExcelErrorsType.Id. Singular and plural inputs go to separate actions.
            If accessor.prev.result.TypeId = ExcelErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Unlike every other action here, fill-format declares and produces an IntegerType result
    ''' instead of ExcelXlCreatorType. Steps that follow it must treat its Creator as an
    ''' integer-typed value.
    ''' </summary>
    Public Class action_fillformat_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The fourth argument, IntegerType.Id, must stay in step with the IntegerType.Result
            ' call in Execute. Changing only one would tag the output with a type that does not
            ' match its wrapper.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, cyrevan.script.common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            ' The raw late-bound value goes to IntegerType.Result without any cast in this method.
            ' Any conversion is up to that helper.
            accessor.result = cyrevan.script.common.IntegerType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single filter. The plural filters action that follows is separate and keyed on
    ''' ExcelFiltersType.Id.
    ''' </summary>
    Public Class action_filter_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("filter", attributes, ExcelFilterType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A result tagged ExcelFilterType.Id returns True. A result tagged ExcelFiltersType.Id
            ' is matched only if the two ids are equal.
            If accessor.prev.result.TypeId = ExcelFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the filters collection. Its output is the same ExcelXlCreatorType as the
    ''' single-filter action, so later steps cannot tell from the type which one produced it.
    ''' </summary>
    Public Class action_filters_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("filters", attributes, ExcelFiltersType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The floor action. Execute receives resolver, scope and context but reads only accessor, so
    ''' its result depends only on the previous step.
    ''' </summary>
    Public Class action_floor_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("floor", attributes, ExcelFloorType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no Try block. An exception from the late-bound read or from Result propagates
        ''' to the caller unchanged, and resolved stays as it was.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The font action, selected by ExcelFontType.Id and producing ExcelXlCreatorType like most
    ''' actions in this class.
    ''' </summary>
    Public Class action_font_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("font", attributes, ExcelFontType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' If Creator itself returns Nothing, that Nothing is passed straight to
        ''' ExcelXlCreatorType.Result; this method adds no null check.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The format-color action. Its keyword, accepted id and produced id are fixed in the
    ''' constructor and never change afterwards.
    ''' </summary>
    Public Class action_formatcolor_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("formatcolor", attributes, ExcelFormatColorType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatColorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The wrapped value is written to accessor.result, which replaces any result already
        ''' stored on that accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single format condition. The formatconditions action below takes the collection,
    ''' and the two are told apart only by type id.
    ''' </summary>
    Public Class action_formatcondition_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same flow as the other XlCreator actions. The property name Creator is resolved by name
        ''' at run time on whatever concrete object the previous step wrapped.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the format-conditions collection. Its CanHandle declines a single condition unless
    ''' ExcelFormatConditionType.Id and ExcelFormatConditionsType.Id coincide.
    ''' </summary>
    Public Class action_formatconditions_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The freeform-builder action. Its input type is ExcelFreeformBuilderType.Id and its output is
    ''' ExcelXlCreatorType.
    ''' </summary>
    Public Class action_freeformbuilder_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("freeformbuilder", attributes, ExcelFreeformBuilderType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFreeformBuilderType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns accessor.result as Object. Callers can use either the return value or the
        ''' accessor, because both refer to the same stored result.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The graphic action. Its type check and its Creator read both go through accessor.prev, so
    ''' the previous step must have left both prev and its result in place.
    ''' </summary>
    Public Class action_graphic_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The gridlines action. Adding a new object kind means copying this shape: a constructor with
    ''' keyword and ids, a CanHandle on the input id, and an Execute that wraps Creator.
    ''' </summary>
    Public Class action_gridlines_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("gridlines", attributes, ExcelGridlinesType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGridlinesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' resolved is set only after result is filled. Code that checks resolved can therefore
        ''' rely on result already holding this step's value.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The group-shapes action. It follows the same accept-by-type-id rule, using
    ''' ExcelGroupShapesType.Id.
    ''' </summary>
    Public Class action_groupshapes_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The high-low lines action. Its Creator is wrapped as ExcelXlCreatorType, the same as the
    ''' other chart-element actions in this class.
    ''' </summary>
    Public Class action_hilolines_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("hilolines", attributes, ExcelHiLoLinesType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Compares against ExcelHiLoLinesType.Id; any other id, including an unset or default
            ' value, returns False.
            If accessor.prev.result.TypeId = ExcelHiLoLinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a single horizontal page break. The hpagebreaks action covers the collection under
    ''' its own type id.
    ''' </summary>
    Public Class action_hpagebreak_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreakType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the horizontal page-breaks collection. Besides the keyword, it differs from the
    ''' single-break action only in the id its CanHandle tests.
    ''' </summary>
    Public Class action_hpagebreaks_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The hyperlink action for a single hyperlink. The collection form is handled by
    ''' action_hyperlinks_creator.
    ''' </summary>
    Public Class action_hyperlink_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, ExcelXlCreatorType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Reads Creator from the hyperlink object late-bound and stores the wrapped value. Both
        ''' steps run on every call, with nothing cached between calls.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As [Object]
            Dim obj As [Object] = accessor.prev.result.Obj
            Dim a As [Object] = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(a)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_hyperlinks_creator
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Passes the hyperlinks keyword with ExcelHyperlinksType.Id as the accepted type and
        ''' ExcelXlCreatorType.Id as the produced type. This class's CanHandle and Execute must test
        ''' and wrap those same ids.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("hyperlinks", attributes, ExcelHyperlinksType.Id, ExcelXlCreatorType.Id)

        End Sub

    End Class
End Class
