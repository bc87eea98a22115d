' Exposes the ExportAsFixedFormat call to the script engine for four subject kinds: chart, range,
' workbook and worksheet. The outer resolver is exported through MEF as an IElementResolver.
' InitializeMetadata builds one nested action per subject kind and gives each the same nine
' parameters. Each action's CanHandle accepts an element only when the preceding element's result
' has that action's subject type id. Its Execute then parses however many parameters were
' supplied, passes them in order to the wrapped object's ExportAsFixedFormat, and returns the
' subject as the element's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container find this class under the IElementResolver
''' contract. Without it, no import of that contract would pick up this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ExportAsFixedFormatResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Chart action. The base constructor receives the name "chart", ExcelChartType.Id as the
    ''' subject type and EmptyType.Id as the declared result type. These three values must match the
    ''' check in CanHandle and the resolver-level metadata.
    ''' </summary>
    Public Class action_chart_exportasfixedformat
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes value goes to the base unchanged; InitializeMetadata passes 0 for every
        ''' action.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' The precondition is that accessor.prev and its result are set, because TypeId is read
        ''' from them with no null check. The decision rests only on the type id, so any value
        ''' tagged with ExcelChartType.Id is accepted whatever its Obj holds.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the chart type id matches here. Range, workbook and worksheet values fall to
            ' the sibling actions, which run the same test against their own ids.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Dispatches on the number of supplied arguments, from one to nine, so each count becomes
        ''' a call with exactly that many positional arguments. Trailing parameters the script left
        ''' out are not passed at all. If no HasNParams test holds, for example with zero arguments,
        ''' no call is made, resolved is left as it was, and whatever accessor.result already held
        ''' is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branches are tested in ascending order and the first that holds wins, so only
            ' one export call happens per Execute.
            If accessor.Has1Params Then
                ' s is the object wrapped by the previous result, not the wrapper; the export is
                ' invoked on the wrapped object directly.
                Dim s = accessor.prev.result.Obj
                ' Each raw accessor parameter is passed through ScriptUtils.ParseAccessorParam.
                ' The target therefore receives parsed values rather than the accessor's parameter
                ' objects.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Whatever ExportAsFixedFormat returns is discarded; the element's result comes
                ' from the subject instead.
                s.ExportAsFixedFormat(v1)
                'set subject as result
                accessor.result = accessor.prev.result
                ' resolved is set only after the export call returns. If the call throws, the
                ' exception leaves Execute before this line and the accessor is not marked
                ' resolved.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                s.ExportAsFixedFormat(v1, v2)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' Every branch repeats the same three steps: read the subject, parse the
                ' parameters in order, and call the export. A change to one branch has to be
                ' copied into all nine, and into the three sibling actions.
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                s.ExportAsFixedFormat(v1, v2, v3)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim s = accessor.prev.result.Obj
                ' Parameters are parsed left to right before the call. A failure while parsing any
                ' of them stops Execute before the export runs.
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                s.ExportAsFixedFormat(v1, v2, v3, v4)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                ' With five arguments the call covers Type, Filename, Quality,
                ' IncludeDocProperties and IgnorePrintAreas, which are the first five parameters
                ' declared for this action.
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                ' From seven arguments upward the From and To values are included; they are
                ' forwarded as parsed, with no check that From is at most To.
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' All nine positions are filled, ending with FixedFormatExtClassPtr, which is
                ' forwarded as parsed like the others.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8, v9)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' On success this is the same result object that came from the previous element, so
            ' the next element in the chain keeps working on the same chart after the export.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Range counterpart of the chart action. It has the same count-based dispatch and pass-through
    ''' result, keyed to ExcelRangeType.Id.
    ''' </summary>
    Public Class action_range_exportasfixedformat
        Inherits ElementResolverAction
        ''' <summary>
        ''' The base constructor gets "range" and ExcelRangeType.Id. The type id must stay equal to
        ''' the one tested in CanHandle, or the action would be registered for one type and accept
        ''' another.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only values tagged with ExcelRangeType.Id. As with the chart action,
        ''' accessor.prev.result must be present before this is called.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Same dispatch as the chart action, with the wrapped range object as the target. A call
        ''' with one argument passes only the parsed Type value, and the target decides everything
        ''' else.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                ' The range object is read from the previous result at call time, so the export
                ' always acts on the current subject.
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                s.ExportAsFixedFormat(v1)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The two-argument form passes Type and Filename. Filename is declared with
                ' ObjectType.Id, so any parsed value is forwarded as it stands.
                s.ExportAsFixedFormat(v1, v2)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                s.ExportAsFixedFormat(v1, v2, v3)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments end at IncludeDocProperties; later parameters are not sent even
                ' if the script declared them elsewhere.
                s.ExportAsFixedFormat(v1, v2, v3, v4)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' The eight-argument form sends everything except FixedFormatExtClassPtr.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' This is the full call with all nine declared parameters, in the order they are
                ' added for action2 in InitializeMetadata.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8, v9)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns the range as the result when a branch ran; otherwise it returns the
            ' accessor's existing result unchanged.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Workbook action. It works like the other three and differs only in the name "workbook" and
    ''' the ExcelWorkbookType.Id it registers and checks.
    ''' </summary>
    Public Class action_workbook_exportasfixedformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Only a previous result tagged with ExcelWorkbookType.Id passes. The subject type id is
        ''' the sole selector between the four actions, which all share the same parameter list.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Same count-to-call mapping as the chart and range actions, here applied to the wrapped
        ''' workbook.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A single argument exports the workbook using just the parsed Type value.
                s.ExportAsFixedFormat(v1)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments pass the parsed Type and Filename values to the workbook's export
                ' in that order.
                s.ExportAsFixedFormat(v1, v2)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                s.ExportAsFixedFormat(v1, v2, v3)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                s.ExportAsFixedFormat(v1, v2, v3, v4)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments reach To, the last of the page-range pair. From and To are sent
                ' together only from this count upward.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' This is the full nine-argument call for a workbook, with positions matching
                ' action3's parameter list.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8, v9)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' The workbook result is returned unchanged, so later script elements still see the
            ' workbook after the export.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Worksheet action. It follows the same pattern, keyed to ExcelWorksheetType.Id.
    ''' </summary>
    Public Class action_worksheet_exportasfixedformat
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a previous result tagged with ExcelWorksheetType.Id. A worksheet value
        ''' never reaches the workbook action, because the two ids are compared separately.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Dispatches on argument count like the other actions and calls the export on the wrapped
        ''' worksheet.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                s.ExportAsFixedFormat(v1)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Example: for a worksheet element given Type and Filename, CanHandle returns
                ' True. Execute takes this branch and calls s.ExportAsFixedFormat(v1, v2), then
                ' sets the result back to the same worksheet.
                s.ExportAsFixedFormat(v1, v2)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                s.ExportAsFixedFormat(v1, v2, v3)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                s.ExportAsFixedFormat(v1, v2, v3, v4)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments pass Type through IgnorePrintAreas, in declared order.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim s = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim v3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim v4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim v5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim v6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim v7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim v8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim v9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' This is the full nine-argument worksheet call, aligned with action4's nine
                ' declared parameters.
                s.ExportAsFixedFormat(v1, v2, v3, v4, v5, v6, v7, v8, v9)
                'set subject as result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns the worksheet on success, or the unchanged prior result when no count branch
            ' applied.
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Name shown for this resolver. It matches the method name that each action invokes on its
    ''' subject.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExportAsFixedFormat"
        End Get
    End Property
    ''' <summary>
    ''' Comma-joined list of the four subject type ids, in the same order the actions are
    ''' registered. Supporting a new subject kind needs both an entry here and a matching nested
    ''' action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id & "," & ExcelRangeType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property
    ''' <summary>
    ''' Declares an empty result type, the same EmptyType.Id each action passes to its base
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so that code can refer to this resolver's type id without an instance; TypeId below
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.exportasfixedformat"
        End Get
    End Property
    ''' <summary>
    ''' The instance property simply forwards to the shared Id, so the two can never differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' A single image key is used for all four subject kinds.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "exportasfixedformat"
        End Get
    End Property
    ''' <summary>
    ''' Builds the four actions and their parameter lists. Execute forwards param1 through param9 by
    ''' position, so each list is added in ExportAsFixedFormat's argument order. Type is first,
    ''' Filename second and FixedFormatExtClassPtr ninth, and reordering these Add calls would
    ''' change which value lands in which argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' One variable is reused for every parameter. Each Add receives a newly constructed
        ' ElementResolverParameter, so the reuse shares nothing between actions.
        Dim v1 As ElementResolverParameter
        'define actions and params


        Dim action1 As New action_chart_exportasfixedformat(0)
        ' Type is the only parameter given a specific type id, ExcelXlFixedFormatTypeType.Id. The
        ' other eight are declared with ObjectType.Id.
        v1 = New ElementResolverParameter("Type", ExcelXlFixedFormatTypeType.Id, False)
        action1.Add(v1)
        ' Filename is declared second, matching param2 in the chart action's Execute.
        v1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("Quality", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("IncludeDocProperties", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("From", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("To", ObjectType.Id, False)
        action1.Add(v1)
        v1 = New ElementResolverParameter("OpenAfterPublish", ObjectType.Id, False)
        action1.Add(v1)
        ' FixedFormatExtClassPtr is the ninth and last parameter, so it is passed only in the
        ' Has9Params branch.
        v1 = New ElementResolverParameter("FixedFormatExtClassPtr", ObjectType.Id, False)
        action1.Add(v1)
        ' _actions comes from the base class; adding action1 here is what makes the chart action
        ' available.
        _actions.Add(action1)

        ' The range action gets an identical nine-parameter list. The lists are built separately,
        ' so changing one action's parameters does not affect the others.
        Dim action2 As New action_range_exportasfixedformat(0)
        ' The same positional rule holds: Type first, matching param1 in the range action's
        ' Execute.
        v1 = New ElementResolverParameter("Type", ExcelXlFixedFormatTypeType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("Quality", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("IncludeDocProperties", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("From", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("To", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("OpenAfterPublish", ObjectType.Id, False)
        action2.Add(v1)
        v1 = New ElementResolverParameter("FixedFormatExtClassPtr", ObjectType.Id, False)
        action2.Add(v1)
        ' Registers range support; its subject id also appears second in SubjectTypeIds.
        _actions.Add(action2)

        ' The workbook action receives the same parameter list in the same order.
        Dim action3 As New action_workbook_exportasfixedformat(0)
        v1 = New ElementResolverParameter("Type", ExcelXlFixedFormatTypeType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("Quality", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("IncludeDocProperties", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("From", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("To", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("OpenAfterPublish", ObjectType.Id, False)
        action3.Add(v1)
        v1 = New ElementResolverParameter("FixedFormatExtClassPtr", ObjectType.Id, False)
        action3.Add(v1)
        ' Registers workbook support, third in both the action list and SubjectTypeIds.
        _actions.Add(action3)

        ' The worksheet action is built last, with the same nine parameters.
        Dim action4 As New action_worksheet_exportasfixedformat(0)
        v1 = New ElementResolverParameter("Type", ExcelXlFixedFormatTypeType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("Quality", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("IncludeDocProperties", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("IgnorePrintAreas", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("From", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("To", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("OpenAfterPublish", ObjectType.Id, False)
        action4.Add(v1)
        v1 = New ElementResolverParameter("FixedFormatExtClassPtr", ObjectType.Id, False)
        action4.Add(v1)
        ' Registers worksheet support, so all four ids listed in SubjectTypeIds now have an
        ' action.
        _actions.Add(action4)

    End Sub
End Class
