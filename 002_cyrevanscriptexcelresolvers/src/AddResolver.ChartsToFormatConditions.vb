' Lets scripts call Add on several Excel collection types: charts, color stops, connections,
' custom properties, custom views and format conditions. Each nested action passes a name and two
' type ids to its ElementResolverAction base constructor. Its CanHandle accepts a call only when
' the previous accessor result carries the collection's type id. Execute takes the underlying
' object from that previous result and parses each parameter with ScriptUtils.ParseAccessorParam.
' It then calls the object's Add and stores the wrapped return value in accessor.result, setting
' accessor.resolved.
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class AddResolver
 Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles Add on a charts collection, passing on whichever of zero to three arguments the
    ''' script supplied.
    ''' </summary>
    Public Class action_charts_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The second id, ExcelChartType.Id, is the element type that Execute also uses to wrap
            ' the value Add returns.
            MyBase.New("charts", attributes, ExcelChartsType.Id, ExcelChartType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type of the previous result is tested, not the argument count, so Execute
            ' itself must sort out how many arguments arrived.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The first HasNParams test that holds chooses the Add overload. For example, a script
            ' call with two arguments skips the first two tests and reaches obj.Add(param1,
            ' param2). Four or more arguments match no branch, so accessor.result is returned as
            ' it was and resolved is not set.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is declared As Object, so Add is bound late at run time against whatever COM
                ' object the previous step produced.
                Dim res = obj.Add()
                accessor.result = ExcelChartType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Script argument values are converted by ParseAccessorParam before the call, so
                ' Add receives parsed objects rather than raw accessor parameters.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = obj.Add(param1)
                accessor.result = ExcelChartType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = obj.Add(param1, param2)
                accessor.result = ExcelChartType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim res = obj.Add(param1, param2, param3)
                accessor.result = ExcelChartType.Result(res)
                accessor.resolved = True
            End If

            ' The same return covers both outcomes: the newly wrapped chart, or the unchanged
            ' accessor.result when no branch ran.
            Return accessor.result
        End Function


    End Class

    ''' <summary>
    ''' Handles Add on a color stops collection, and the result is wrapped as a single color stop.
    ''' </summary>
    Public Class action_colorstops_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, ExcelColorStopType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the other actions, this one has no arity check: param1 is always parsed and
            ' passed as the only argument, whatever count the script gave.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim res = obj.Add(param1)
            accessor.result = ExcelColorStopType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Add on a workbook connections collection, producing a workbook connection.
    ''' </summary>
    Public Class action_connections_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ExcelWorkbookConnectionType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only four or five arguments are accepted here. With three or fewer, neither branch
            ' runs and accessor.result is returned unchanged.
            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four arguments go to Add positionally, in the same order the script wrote
                ' them.
                Dim res = obj.Add(param1, param2, param3, param4)
                accessor.result = ExcelWorkbookConnectionType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' The five-argument form forwards one extra positional value. It is otherwise the
                ' same as the four-argument branch.
                Dim res = obj.Add(param1, param2, param3, param4, param5)
                accessor.result = ExcelWorkbookConnectionType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Add on a custom properties collection, producing a single custom property.
    ''' </summary>
    Public Class action_customproperties_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, ExcelCustomPropertyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Exactly two arguments are always parsed and passed, with no count check, so a script
            ' call must supply both param1 and param2.
            Dim obj As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim res = obj.Add(param1, param2)
            accessor.result = ExcelCustomPropertyType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Add on a custom views collection. It accepts one to three arguments and wraps the
    ''' result as a custom view.
    ''' </summary>
    Public Class action_customviews_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, ExcelCustomViewType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A call with no arguments matches none of these branches, so nothing is added and
            ' resolved stays unset.
            If accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = obj.Add(param1)
                accessor.result = ExcelCustomViewType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = obj.Add(param1, param2)
                accessor.result = ExcelCustomViewType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three arguments is the largest form handled; a fourth argument falls past every
                ' branch.
                Dim res = obj.Add(param1, param2, param3)
                accessor.result = ExcelCustomViewType.Result(res)
                accessor.resolved = True
            End If

            ' Returns either the wrapped custom view or the unchanged accessor.result.
            Return accessor.result
        End Function

    End Class

    Partial Public Class action_formatconditions_add
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The output id is the generic ObjectType.Id rather than a specific element type,
            ' unlike the other actions here.
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Type matching follows the same rule as the other actions: the previous result must
            ' be a format conditions collection.
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then Return True
            Return False
        End Function
    End Class


End Class
