' Exposes the ApplyDataLabels operation to the script engine for three subject kinds: a chart, a
' chart point and a chart series. InitializeMetadata fills the inherited _actions list with one
' nested action per subject kind, and each action declares the same ten parameters. A nested
' action's CanHandle accepts a step only when the previous step's result has that action's type
' id. Its Execute then calls ApplyDataLabels late-bound on the wrapped object, passing as many
' parsed arguments as the script supplied. The chart action hands the incoming chart result on
' unchanged, while the point and series actions wrap whatever ApplyDataLabels returns as a generic
' object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under the IElementResolver contract, so a composition container that
''' imports that contract can discover and create this class through its parameterless constructor.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ApplyDataLabelsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds three actions to the inherited _actions list in the order chart, point, series, each
    ''' with the same ten parameter descriptors in the same order. The order matters because Execute
    ''' passes arguments by position only and never looks up a name, so the Nth descriptor lines up
    ''' with the Nth argument of the ApplyDataLabels call. Every descriptor gets the same third
    ''' constructor argument, False.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The attributes value is only forwarded to the base constructor; the action's key,
        ' subject type id and result type id are fixed inside its own constructor, not here.
        Dim xchart As New action_chart_applydatalabels(ResolverActionAttributes.None)
        ' Type is the only descriptor given the data-labels type id; the other nine use the
        ' generic object type id. Execute does not consult these ids, and every argument, Type
        ' included, goes through ParseAccessorParam the same way.
        Dim xtype As New ElementResolverParameter("Type", ExcelXlDataLabelsTypeType.Id, False)
        xchart.Add(xtype)
        ' LegendKey is the second descriptor, so it lines up with param2 and the second positional
        ' argument of ApplyDataLabels.
        Dim xlegendkey As New ElementResolverParameter("LegendKey", ObjectType.Id, False)
        xchart.Add(xlegendkey)
        Dim xautotext As New ElementResolverParameter("AutoText", ObjectType.Id, False)
        xchart.Add(xautotext)
        Dim xhasleaderlines As New ElementResolverParameter("HasLeaderLines", ObjectType.Id, False)
        xchart.Add(xhasleaderlines)
        Dim xshowseriesname As New ElementResolverParameter("ShowSeriesName", ObjectType.Id, False)
        xchart.Add(xshowseriesname)
        Dim xshowcategoryname As New ElementResolverParameter("ShowCategoryName", ObjectType.Id, False)
        xchart.Add(xshowcategoryname)
        Dim xshowvalue As New ElementResolverParameter("ShowValue", ObjectType.Id, False)
        xchart.Add(xshowvalue)
        Dim xshowpercentage As New ElementResolverParameter("ShowPercentage", ObjectType.Id, False)
        xchart.Add(xshowpercentage)
        Dim xshowbubblesize As New ElementResolverParameter("ShowBubbleSize", ObjectType.Id, False)
        xchart.Add(xshowbubblesize)
        ' Separator is the tenth and last descriptor, which matches param10, the highest argument
        ' count any Execute branch handles.
        Dim xseparator As New ElementResolverParameter("Separator", ObjectType.Id, False)
        xchart.Add(xseparator)
        ' Registers the chart action first; after the two blocks below, _actions ends with three
        ' entries in the order chart, point, series.
        _actions.Add(xchart)

        ' Repeats the chart's parameter list for the point action, with a 2 suffix only to keep
        ' the local variable names distinct. Adding, removing or reordering a parameter means
        ' changing all three lists the same way, or the actions will describe different argument
        ' lists.
        Dim xpoint As New action_point_applydatalabels(ResolverActionAttributes.None)
        Dim xtype2 As New ElementResolverParameter("Type", ExcelXlDataLabelsTypeType.Id, False)
        xpoint.Add(xtype2)
        Dim xlegendkey2 As New ElementResolverParameter("LegendKey", ObjectType.Id, False)
        xpoint.Add(xlegendkey2)
        Dim xautotext2 As New ElementResolverParameter("AutoText", ObjectType.Id, False)
        xpoint.Add(xautotext2)
        Dim xhasleaderlines2 As New ElementResolverParameter("HasLeaderLines", ObjectType.Id, False)
        xpoint.Add(xhasleaderlines2)
        Dim xshowseriesname2 As New ElementResolverParameter("ShowSeriesName", ObjectType.Id, False)
        xpoint.Add(xshowseriesname2)
        Dim xshowcategoryname2 As New ElementResolverParameter("ShowCategoryName", ObjectType.Id, False)
        xpoint.Add(xshowcategoryname2)
        Dim xshowvalue2 As New ElementResolverParameter("ShowValue", ObjectType.Id, False)
        xpoint.Add(xshowvalue2)
        Dim xshowpercentage2 As New ElementResolverParameter("ShowPercentage", ObjectType.Id, False)
        xpoint.Add(xshowpercentage2)
        Dim xshowbubblesize2 As New ElementResolverParameter("ShowBubbleSize", ObjectType.Id, False)
        xpoint.Add(xshowbubblesize2)
        Dim xseparator2 As New ElementResolverParameter("Separator", ObjectType.Id, False)
        xpoint.Add(xseparator2)
        _actions.Add(xpoint)

        ' Third copy of the same ten descriptors, suffixed 3, for the series action; its order
        ' must stay in step with the chart and point lists above.
        Dim xseries As New action_series_applydatalabels(ResolverActionAttributes.None)
        Dim xtype3 As New ElementResolverParameter("Type", ExcelXlDataLabelsTypeType.Id, False)
        xseries.Add(xtype3)
        Dim xlegendkey3 As New ElementResolverParameter("LegendKey", ObjectType.Id, False)
        xseries.Add(xlegendkey3)
        Dim xautotext3 As New ElementResolverParameter("AutoText", ObjectType.Id, False)
        xseries.Add(xautotext3)
        Dim xhasleaderlines3 As New ElementResolverParameter("HasLeaderLines", ObjectType.Id, False)
        xseries.Add(xhasleaderlines3)
        Dim xshowseriesname3 As New ElementResolverParameter("ShowSeriesName", ObjectType.Id, False)
        xseries.Add(xshowseriesname3)
        Dim xshowcategoryname3 As New ElementResolverParameter("ShowCategoryName", ObjectType.Id, False)
        xseries.Add(xshowcategoryname3)
        Dim xshowvalue3 As New ElementResolverParameter("ShowValue", ObjectType.Id, False)
        xseries.Add(xshowvalue3)
        Dim xshowpercentage3 As New ElementResolverParameter("ShowPercentage", ObjectType.Id, False)
        xseries.Add(xshowpercentage3)
        Dim xshowbubblesize3 As New ElementResolverParameter("ShowBubbleSize", ObjectType.Id, False)
        xseries.Add(xshowbubblesize3)
        Dim xseparator3 As New ElementResolverParameter("Separator", ObjectType.Id, False)
        xseries.Add(xseparator3)
        ' With this line _actions holds all three actions; no further entries are added anywhere
        ' in this class.
        _actions.Add(xseries)

    End Sub


    ''' <summary>
    ''' Parameterless constructor that MEF uses to create the exported instance; it does no work
    ''' itself, and the action setup lives in InitializeMetadata.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Returns the same text as the member that every Execute below invokes late-bound on the
    ''' subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ApplyDataLabels"
        End Get
    End Property

    ''' <summary>
    ''' Joins the three subject type ids with commas into one string, in the same order as the
    ''' actions in _actions. For example, ids A, B and C would give "A,B,C". Each id is exactly the
    ''' one a nested action's CanHandle tests for.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id + "," + ExcelPointType.Id + "," + ExcelSeriesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Advertises the generic object type id, which is the type the point and series actions
    ''' produce through ObjectType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId below returns this same value, so
    ''' the instance id and the shared id cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.applydatalabels"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id, which keeps a single source for the identifier string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns a single key with no comma-separated parts; it is the lower-case form of Name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "applydatalabels"
        End Get
    End Property

    '----------------------------------------------------------------------------------------------------
    'action chart_applydatalabels
    '----------------------------------------------------------------------------------------------------
    Public Class action_chart_applydatalabels
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the action under the key "chart", with the caller's attributes, the chart type
        ''' id as subject and the empty type id as the fourth base argument.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts a step only when the previous step's result carries the chart type id exactly,
        ''' using a plain string comparison. A point or series result is refused here and left to
        ''' its own action. accessor.prev is dereferenced without a null check, so a previous step
        ''' is required.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Dispatches on the number of arguments the script supplied, zero through ten, testing the
        ''' counts in ascending order and running the first branch whose test is true. Each branch
        ''' reads the wrapped chart from the previous result, parses each raw argument with
        ''' ParseAccessorParam, and calls ApplyDataLabels late-bound. Late binding on an Object
        ''' variable needs Option Strict Off, so a missing member or a bad argument count surfaces
        ''' only as a run-time exception.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' With no arguments, any defaults come from the target object's own optional
                ' parameters. The call's return value is not captured, so the step's result is the
                ' previous result itself, which lets a script keep chaining calls on the same
                ' chart.
                obj.ApplyDataLabels()
                accessor.result = accessor.prev.result
                ' Marks the step as handled; resolved is set only inside a matched branch, never
                ' on the fall-through path at the end.
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' A single argument lines up with the first declared parameter, Type.
                ' ParseAccessorParam converts accessor.param1 before the call, and the other nine
                ' options are omitted rather than passed as empty values.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.ApplyDataLabels(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments fill Type and LegendKey by position; everything after them is
                ' omitted from the call.
                obj.ApplyDataLabels(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked case: a script passing three values has them parsed in order and calls
                ' ApplyDataLabels(p1, p2, p3), so they fill Type, LegendKey and AutoText. The
                ' remaining seven options are left out of the call.
                obj.ApplyDataLabels(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments reach HasLeaderLines as the fourth position; the result is again
                ' the unchanged chart result.
                obj.ApplyDataLabels(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments reach ShowSeriesName; every branch parses its arguments in order,
                ' param1 first, before making the single late-bound call.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has6Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments extend the call through ShowCategoryName; the branch ends exactly
                ' like the shorter ones.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has7Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments end at ShowValue; positions are fixed, so a script cannot skip
                ' an earlier option and supply only a later one through this path.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has8Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments add ShowPercentage; the chart result is still passed through as
                ' it arrived.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has9Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments run through ShowBubbleSize, leaving only Separator unsupplied.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has10Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments is the largest count handled; param10 lines up with Separator, the
                ' last declared descriptor.
                obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            ' Reached only when none of the eleven count tests succeeds. Nothing is called,
            ' resolved is left as it was, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class

    '----------------------------------------------------------------------------------------------------
    'action point_applydatalabels
    '----------------------------------------------------------------------------------------------------
    Public Class action_point_applydatalabels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the key "point", with the point type id as subject and
            ' the generic object type id as the fourth base argument.
            MyBase.New("point", attributes, ExcelPointType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Uses the same exact type-id test as the chart action, but against the point type id, so
        ''' chart and series results are refused here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike the chart action, each branch keeps the value ApplyDataLabels returns and wraps
        ''' it with ObjectType.Result. The next step in the chain therefore works on that returned
        ''' value, not on the point.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Without parentheses, VB still invokes the member late-bound with no arguments;
                ' whatever it returns, including Nothing, becomes the value that is wrapped.
                Dim result As Object = obj.ApplyDataLabels
                ' Replaces the point result with the wrapped return value; from here on the step
                ' no longer exposes the point itself.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' One parsed argument, filling Type; the return value is wrapped the same way as
                ' in the zero-argument case.
                Dim result As Object = obj.ApplyDataLabels(param1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = obj.ApplyDataLabels(param1, param2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked case: three script values are parsed in order and passed as Type,
                ' LegendKey and AutoText, and the call's return value becomes the step's
                ' object-typed result.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments reach HasLeaderLines; the result handling is unchanged from the
                ' shorter branches.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments fill positions up to ShowSeriesName.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has6Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments fill positions up to ShowCategoryName; arguments are still matched
                ' by position only.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has7Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments reach ShowValue; the wrapped return value replaces the point
                ' result.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has8Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments reach ShowPercentage.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has9Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments reach ShowBubbleSize, leaving only Separator unsupplied.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has10Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments is the maximum handled and supplies every declared option,
                ' Separator last.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' No branch matched, so nothing is invoked, resolved is untouched, and the existing
            ' accessor.result is returned as it stands.
            Return accessor.result
        End Function
    End Class

    '----------------------------------------------------------------------------------------------------
    'action series_applydatalabels
    '----------------------------------------------------------------------------------------------------
    Public Class action_series_applydatalabels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the key "series", with the series type id as subject and
            ' the generic object type id as the fourth base argument, the same layout as the point
            ' action.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only results whose type id is exactly the series type id; together with the two
        ''' actions above, each of the three subject ids is claimed by exactly one action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Follows the same count dispatch as the point action: the arguments are parsed in order,
        ''' ApplyDataLabels is called late-bound on the series, and its return value is wrapped as a
        ''' generic object result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The zero-argument form relies entirely on the series object's own defaults for
                ' every option.
                Dim result As Object = obj.ApplyDataLabels
                ' The series result is replaced by the wrapped return value, so a following step
                ' sees that value rather than the series.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument only Type is supplied, converted by ParseAccessorParam before
                ' the call.
                Dim result As Object = obj.ApplyDataLabels(param1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = obj.ApplyDataLabels(param1, param2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Worked case: three script values become ApplyDataLabels(p1, p2, p3) on the
                ' series, filling Type, LegendKey and AutoText by position.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments fill positions up to ShowSeriesName.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has6Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments fill positions up to ShowCategoryName; there is no name-based
                ' matching, so order in the script decides which option each value sets.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has7Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has8Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments reach ShowPercentage, with the return value wrapped exactly as
                ' in the shorter branches.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has9Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            If accessor.Has10Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments, the maximum, supply every declared option through to Separator.
                Dim result As Object = obj.ApplyDataLabels(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' Fall-through when no count test matched: no call is made, resolved is not set, and
            ' the current accessor.result is returned unchanged.
            Return accessor.result
        End Function
    End Class
End Class
