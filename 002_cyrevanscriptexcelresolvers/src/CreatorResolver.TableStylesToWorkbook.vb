' Gives the script resolver a family of actions that read the Creator property of the Excel object
' produced by the previous resolution step, with one action class per Excel object kind. Each
' constructor hands the ElementResolverAction base an action name, the input type id it accepts
' and the type id of the value it yields. CanHandle looks only at accessor.prev.result.TypeId and
' accepts when it equals that action's input type id. Execute then takes the prior result's Obj,
' calls Creator on it through late binding, wraps the value as an ExcelXlCreatorType or
' IntegerType result, stores it on accessor.result and marks the accessor resolved. All state
' passed between steps travels on the accessor: the previous result is read from it and the new
' result is written back to it.
Imports System.ComponentModel.Composition

Imports UIAOffice.wxiaoffice.Excel
Imports cyrevan.script.common

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_tablestyles_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Execute for the table-styles action wraps the Creator value as an ExcelXlCreatorType
        ''' result. It does no type check of its own, so the object it reads must already be of a
        ''' kind that exposes Creator.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Declaring lastObj As Object makes the next call late-bound, so Creator is looked up
            ' at run time. If Obj is Nothing or has no Creator member, the failure appears when
            ' the action runs, not when it compiles.
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' The value is stored on the accessor before resolved is set, so a resolved accessor
            ' always carries the result this step produced.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            ' The returned object is the same instance just stored in accessor.result, so callers
            ' may read either one.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for text effect format objects. Unlike most actions in this class, it
    ''' declares IntegerType as its result type and wraps the Creator value to match.
    ''' </summary>
    Public Class action_texteffectformat_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelTextEffectFormatType.Id is the only input this action accepts. IntegerType.Id
            ' is the declared output, and the IntegerType.Result call in Execute has to keep
            ' agreeing with it.
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the immediately preceding result carries exactly
        ''' ExcelTextEffectFormatType.Id. Any other type id, including other Excel kinds, gives
        ''' False. Resolver, scope and context are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTextEffectFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Runs the same late-bound read as the other actions, but the result is tagged as an
        ''' integer rather than as an ExcelXlCreatorType value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Because the value is wrapped as IntegerType, later steps see an integer-typed result
            ' here. For the same Creator call on a text frame, they would see an
            ' ExcelXlCreatorType one.
            accessor.result = IntegerType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for text frame objects. It accepts only ExcelTextFrameType.Id and yields
    ''' ExcelXlCreatorType, whereas the textframe2 action below accepts a different id and yields
    ''' IntegerType.
    ''' </summary>
    Public Class action_textframe_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the "textframe" name together with its accepted input id and its
            ' ExcelXlCreatorType output id. Execute's wrapping call must use the same output type.
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' The match is exact equality on the previous result's type id. For example, a result
        ''' tagged ExcelTextFrame2Type.Id is rejected here and accepted only by
        ''' action_textframe2_creator.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTextFrameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous step's object is read without a cast, so Creator is bound at run time
            ' against whatever COM or .NET object the prior result holds.
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Wraps the Creator value as ExcelXlCreatorType, matching the output id given to the
            ' base constructor.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for TextFrame2 objects, kept apart from the text frame action because its
    ''' input type id and its IntegerType output both differ.
    ''' </summary>
    Public Class action_textframe2_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Pairs ExcelTextFrame2Type.Id as input with IntegerType.Id as output. If this output
            ' id changes, the IntegerType.Result call in Execute must change with it.
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result tagged ExcelTextFrame2Type.Id. A plain text frame result
        ''' returns False here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This late-bound read fails at run time if the prior result's object is Nothing.
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Tags the Creator value as IntegerType, in line with the output id declared in the
            ' constructor.
            accessor.result = IntegerType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for 3-D format objects. It is one of the three actions in this class whose
    ''' result is typed as IntegerType.
    ''' </summary>
    Public Class action_threedformat_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "threedformat" name is registered with ExcelThreeDFormatType.Id as its sole
            ' accepted input and IntegerType.Id as its output.
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a previous result whose TypeId equals ExcelThreeDFormatType.Id passes. Every other
        ''' value returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Same integer wrapping as the text effect and TextFrame2 actions, so all three give
            ' later steps an IntegerType result.
            accessor.result = IntegerType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for tick label objects. The Creator value is handed on as an
    ''' ExcelXlCreatorType result.
    ''' </summary>
    Public Class action_ticklabels_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelTickLabelsType.Id is the accepted input and ExcelXlCreatorType.Id the produced
            ' type. Execute wraps with the matching type.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the last step yielded a tick-labels result. Its decision depends on
        ''' nothing but accessor.prev.result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' accessor.prev must be set before Execute runs; the method reads its result without
            ' checking for Nothing.
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Replaces any earlier accessor.result with the wrapped Creator value.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for top-10 objects, following the same read-wrap-resolve sequence as its
    ''' siblings.
    ''' </summary>
    Public Class action_top10_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "top10" with ExcelTop10Type.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Exact type-id comparison against ExcelTop10Type.Id. It never inspects the object itself.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Wraps the Creator value as ExcelXlCreatorType before the accessor is marked
            ' resolved.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for tree view control objects.
    ''' </summary>
    Public Class action_treeviewcontrol_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The accepted input is ExcelTreeviewControlType.Id, and results are declared as
            ' ExcelXlCreatorType.Id.
            MyBase.New("treeviewcontrol", attributes, ExcelTreeviewControlType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result tagged ExcelTreeviewControlType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTreeviewControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            ' Late-bound, so a tree view object without a Creator member raises an error here at
            ' run time.
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for a single trendline. A trendlines collection is handled by the separate
    ''' action that follows, because its type id differs.
    ''' </summary>
    Public Class action_trendline_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds "trendline" to ExcelTrendlineType.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' For example, a prior result tagged ExcelTrendlinesType.Id fails here because the test is
        ''' exact equality, and only the trendlines action accepts it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Stores the wrapped Creator value so the following step can read it through its own
            ' accessor.prev.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for trendline collections.
    ''' </summary>
    Public Class action_trendlines_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "trendlines" with the collection's type id as input and
            ' ExcelXlCreatorType.Id as output.
            MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only ExcelTrendlinesType.Id, so single trendline results never reach this
        ''' Execute through this test.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelTrendlinesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Wraps the Creator value as ExcelXlCreatorType, as the declared output type requires.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for unique-values objects.
    ''' </summary>
    Public Class action_uniquevalues_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelUniqueValuesType.Id is the sole accepted input, and ExcelXlCreatorType.Id is
            ' the produced type.
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous result's TypeId equals ExcelUniqueValuesType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' The resolved flag is set right after this assignment, so the accessor never reports
            ' resolved without a result.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for up-bars chart objects.
    ''' </summary>
    Public Class action_upbars_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "upbars" with ExcelUpBarsType.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on ExcelUpBarsType.Id. Nothing else about the previous result is examined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelUpBarsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Takes the object from the previous step's result; an empty previous result leaves
            ' nothing to call Creator on.
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for used-objects collections.
    ''' </summary>
    Public Class action_usedobjects_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The accepted input is ExcelUsedObjectsType.Id, and the produced type is
            ' ExcelXlCreatorType.Id.
            MyBase.New("usedobjects", attributes, ExcelUsedObjectsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' True only for a prior result tagged ExcelUsedObjectsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelUsedObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Wraps the raw Creator value without converting or checking it.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for data validation objects.
    ''' </summary>
    Public Class action_validation_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "validation" with ExcelValidationType.Id as input and
            ' ExcelXlCreatorType.Id as output.
            MyBase.New("validation", attributes, ExcelValidationType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a validation-typed previous result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelValidationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Tags the Creator value as ExcelXlCreatorType, in line with the output id passed to
            ' the base.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for a single vertical page break. The collection form is handled by the
    ''' vpagebreaks action.
    ''' </summary>
    Public Class action_vpagebreak_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds "vpagebreak" to ExcelVPageBreakType.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Rejects ExcelVPageBreaksType.Id results, since only the exact single-break id passes.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelVPageBreakType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for vertical page break collections.
    ''' </summary>
    Public Class action_vpagebreaks_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "vpagebreaks" with the collection type id as input and
            ' ExcelXlCreatorType.Id as output.
            MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous result carries ExcelVPageBreaksType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelVPageBreaksType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for chart wall objects.
    ''' </summary>
    Public Class action_walls_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelWallsType.Id is the accepted input, and ExcelXlCreatorType.Id is the declared
            ' output.
            MyBase.New("walls", attributes, ExcelWallsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Exact type-id test against ExcelWallsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWallsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for a single watch entry, kept separate from the watches collection action.
    ''' </summary>
    Public Class action_watch_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "watch" with ExcelWatchType.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("watch", attributes, ExcelWatchType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts ExcelWatchType.Id only, so a watches collection result returns False here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWatchType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for watch collections.
    ''' </summary>
    Public Class action_watches_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds "watches" to ExcelWatchesType.Id as input and ExcelXlCreatorType.Id as output.
            MyBase.New("watches", attributes, ExcelWatchesType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result tagged ExcelWatchesType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWatchesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for web options objects.
    ''' </summary>
    Public Class action_weboptions_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "weboptions" with ExcelWebOptionsType.Id as input and
            ' ExcelXlCreatorType.Id as output.
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the last result's TypeId equals ExcelWebOptionsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for a single window. The windows collection has its own action.
    ''' </summary>
    Public Class action_window_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelWindowType.Id is accepted, and ExcelXlCreatorType.Id is the produced type.
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Exact match on the single-window id, so a windows collection result is rejected.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator action for window collections.
    ''' </summary>
    Public Class action_windows_creator
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "windows" with ExcelWindowsType.Id as input and ExcelXlCreatorType.Id as
            ' output.
            MyBase.New("windows", attributes, ExcelWindowsType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result tagged ExcelWindowsType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim previousResult = accessor.prev.result
            If previousResult.TypeId = ExcelWindowsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim lastObj As Object = accessor.prev.result.Obj
            Dim creator = lastObj.Creator()
            ' Wraps the Creator value as ExcelXlCreatorType and leaves it on the accessor for the
            ' next step.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_workbook_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the "workbook" action with ExcelWorkbookType.Id as its accepted input and
        ''' ExcelXlCreatorType.Id as its output, the same pairing most actions here use.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlCreatorType.Id)
        End Sub

    End Class

End Class
