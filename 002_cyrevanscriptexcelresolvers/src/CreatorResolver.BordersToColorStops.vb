' Exposes a creator value on script elements that wrap Excel objects, with one resolver action for
' each source type from borders through color stops. Each action gives its base class a lowercase
' label, the attributes it was built with, the type id it accepts and the type id of the value it
' yields. CanHandle accepts an accessor only when the previous step's result carries the matching
' type id. Execute then reads Creator from the object that result wraps, wraps the value with the
' result type's Result factory, stores it on the accessor and marks it resolved. Most actions
' yield an ExcelXlCreatorType result; the callout-format and color-format actions yield an
' IntegerType result instead.
Imports System.ComponentModel.Composition
Imports wxc = cyrevan.core.common
Imports wxcg = cyrevan.core.ui.generic
Imports wxs = cyrevan.script.common
Imports Ex = Microsoft.Office.Interop.Excel

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    Partial Class action_borders_creator
        Inherits wxs.ElementResolverAction
        ''' <summary>
        ''' Matches when the previous result's type id equals ExcelBordersType.Id; a result of any
        ''' other Excel type, even a closely related one, returns False. Execute below reads
        ''' prev.result without checking its type, so it depends on this test having passed.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute has no guard of its own. If accessor.prev.result or its Obj were Nothing, the
        ''' Creator access would fail, so it needs CanHandle to have returned True for this same
        ''' accessor.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            ' The value is kept as Object and passed on unchanged, which leaves any conversion or
            ' interpretation to the Result factory of the result type.
            Dim xlbordcreator As Object = accessor.prev.result.Obj.Creator
            ' The wrapped value is stored before resolved is set, so once the flag is True the
            ' accessor already holds the creator value. The return hands back that same stored
            ' object rather than wrapping the value a second time.
            accessor.result = ExcelXlCreatorType.Result(xlbordcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles results of the calculated-fields type and produces an ExcelXlCreatorType result by
    ''' the same read-wrap-store sequence as the borders action.
    ''' </summary>
    Class action_calculatedfields_creator
        Inherits wxs.ElementResolverAction

        ''' <summary>
        ''' The base receives four things: the label, the attributes passed through unchanged, the
        ''' accepted source type id and the declared result type id. The source id must equal the
        ''' one tested in CanHandle and the result id must match the factory Execute uses, or the
        ''' declared and produced types disagree.
        ''' </summary>
        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads Creator from the wrapped calculated-fields object and records it on the accessor
        ''' in ExcelXlCreatorType form.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcalculatedfieldscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcalculatedfieldscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the calculated-items type. A result of the calculated-fields type is refused here
    ''' even though both actions yield the same kind of creator value, because acceptance depends
    ''' only on the source type id.
    ''' </summary>
    Class action_calculateditems_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            ' The source id given here, ExcelCalculatedItemsType.Id, is the same constant
            ' CanHandle compares against, so the declared input and the runtime check stay
            ' aligned.
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcalculateditemscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcalculateditemscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' The singular calculated-member action is kept apart from the plural one below. CanHandle
    ''' compares against ExcelCalculatedMemberType.Id here and ExcelCalculatedMembersType.Id there,
    ''' so a single member and its collection are matched by different actions.
    ''' </summary>
    Class action_calculatedmember_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Only an accessor whose previous result is a single calculated member reaches this point
        ''' with a valid Obj; its Creator becomes the accessor's result.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcalculatedmembercreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcalculatedmembercreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Collection counterpart of the calculated-member action, with the same ExcelXlCreatorType
    ''' output.
    ''' </summary>
    Class action_calculatedmembers_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The result is assigned to the accessor and also returned, so a caller that reads either
        ''' one sees the identical object.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcalculatedmemberscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcalculatedmemberscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Unlike most neighbouring actions, this callout-format action yields an integer-typed result
    ''' rather than a creator-typed one.
    ''' </summary>
    Class action_calloutformat_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            ' The declared result id here is wxs.IntegerType.Id, and Execute wraps with
            ' wxs.IntegerType.Result to match. Changing either one without the other would make
            ' the declared result type differ from what Execute produces.
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, wxs.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcalloutformatcreator As Object = accessor.prev.result.Obj.Creator
            ' Creator goes through the integer factory, so script code receives it as a plain
            ' IntegerType value instead of an ExcelXlCreatorType value.
            accessor.result = wxs.IntegerType.Result(xlcalloutformatcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the cell-format type and produces a creator-typed result.
    ''' </summary>
    Class action_cellformat_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ExcelXlCreatorType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only an exact ExcelCellFormatType.Id match; any other type id on the previous
        ''' result returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcellformatcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcellformatcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the characters type. Its Execute uses a generically named local, but the behaviour
    ''' is the same read-wrap-store sequence.
    ''' </summary>
    Class action_characters_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            ' Obj here is the characters object carried by the previous result; its Creator is
            ' passed through without conversion.
            Dim xlcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles a single chart. For example, a previous result with type id ExcelChartType.Id makes
    ''' CanHandle return True, while one with ExcelChartsType.Id returns False here and is matched
    ''' by the charts action further down.
    ''' </summary>
    Class action_chart_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Wraps the chart's Creator as an ExcelXlCreatorType result and marks the accessor
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the chart-area type; the source id passed to the base and the id tested in CanHandle
    ''' are both ExcelChartAreaType.Id.
    ''' </summary>
    Class action_chartarea_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute assumes accessor.prev.result wraps a chart area, which CanHandle established by
        ''' type id alone.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartareacreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartareacreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the chart-format type and yields a creator-typed result.
    ''' </summary>
    Class action_chartformat_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The value read from Creator is not checked or transformed before it is wrapped.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartformatcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartformatcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    ''' <summary>
    ''' Handles a single chart group; the chart-groups collection has its own action immediately
    ''' after.
    ''' </summary>
    Class action_chartgroup_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Produces an ExcelXlCreatorType result from the chart group's Creator.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartgroupcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartgroupcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Collection form of the chart-group action. Its CanHandle accepts ExcelChartGroupsType.Id and
    ''' rejects the singular ExcelChartGroupType.Id.
    ''' </summary>
    Class action_chartgroups_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartgroups", attributes, ExcelChartGroupsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Stores the collection's Creator on the accessor and returns it.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartgroupscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartgroupscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles a single chart object; the chart-objects collection is matched by the next action,
    ''' not this one.
    ''' </summary>
    Class action_chartobject_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Wraps the chart object's Creator the same way as the other creator-typed actions.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartobjectcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartobjectcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Plural form paired with the chart-object action, with the same ExcelXlCreatorType output.
    ''' </summary>
    Class action_chartobjects_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The result is set before resolved, matching the order every action here follows.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartobjectscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartobjectscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the charts collection, the counterpart to the single-chart action above.
    ''' </summary>
    Class action_charts_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads Creator from the charts collection held by the previous result and wraps it.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the chart-title type and produces a creator-typed result.
    ''' </summary>
    Class action_charttitle_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' No argument from scope or context is consulted; the output depends only on the previous
        ''' result's wrapped object.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcharttitlecreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcharttitlecreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the chart-view type; acceptance is decided solely by the previous result's type id.
    ''' </summary>
    Class action_chartview_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("chartview", attributes, ExcelChartViewType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartViewType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Wraps the chart view's Creator and flags the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlchartviewcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlchartviewcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Second of the two integer-yielding actions, together with the callout-format action. The
    ''' color-format type's Creator is exposed as an IntegerType result.
    ''' </summary>
    Class action_colorformat_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            ' Declares wxs.IntegerType.Id as the result type to agree with the integer factory
            ' used in Execute.
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, wxs.IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcolorformatcreator As Object = accessor.prev.result.Obj.Creator
            ' Creator reaches script code as a plain integer here, not as an ExcelXlCreatorType
            ' value.
            accessor.result = wxs.IntegerType.Result(xlcolorformatcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles the color-scale type and yields a creator-typed result.
    ''' </summary>
    Class action_colorscale_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The color scale's Creator is wrapped and stored as the accessor's result.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcolorscalecreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcolorscalecreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Handles a single color stop; the color-stops collection is matched by the final action.
    ''' </summary>
    Class action_colorstop_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("colorstop", attributes, ExcelColorStopType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads Creator from the wrapped color stop and returns it in ExcelXlCreatorType form.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcolorstopcreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcolorstopcreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Collection counterpart of the color-stop action. It accepts only ExcelColorStopsType.Id and
    ''' declares ExcelXlCreatorType.Id as its result.
    ''' </summary>
    Class action_colorstops_creator
        Inherits wxs.ElementResolverAction

        Public Sub New(ByVal attributes As wxs.ResolverActionAttributes)
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, ExcelXlCreatorType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Like every Execute here, this relies on CanHandle having accepted the accessor, since it
        ''' reads prev.result.Obj directly.
        ''' </summary>
        Public Overrides Function Execute(resolver As wxs.IElementResolver, scope As wxs.Scope, context As wxs.ElementContext, accessor As wxs.ElementAccessor) As Object
            Dim xlcolorstopscreator As Object = accessor.prev.result.Obj.Creator
            accessor.result = ExcelXlCreatorType.Result(xlcolorstopscreator)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class
