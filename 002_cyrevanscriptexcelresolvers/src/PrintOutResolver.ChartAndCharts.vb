' Runs a script "printout" action against Excel chart and charts objects. action_chart_printout
' takes the object produced by the previous accessor in the chain and converts up to eight script
' parameters with ScriptUtils.ParseAccessorParam. It passes them, in order, to that object's
' PrintOut. It then hands the previous result on unchanged, so a chained expression keeps working
' on the same object. action_charts_printout is bound to the "charts" element and accepts a call
' only when the preceding result carries the charts type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.exceldataobject

Partial Public Class PrintOutResolver
    Inherits AbstractExcelResolver

#Region "Class chart"
    Partial Class action_chart_printout
        Inherits ElementResolverAction

        ''' <summary>
        ''' Picks the branch by parameter count. Every branch fetches the target from
        ''' accessor.prev.result, so a previous accessor must already have resolved to an object
        ''' with PrintOut. If no HasNParams check matches, for example with nine parameters, nothing
        ''' is printed and accessor.resolved is not set here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' With no parameters, PrintOut runs with only its own defaults.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                obj.PrintOut()

                ' The result is the previous accessor's result, not PrintOut's return value, so
                ' the next step in the chain still refers to the printed object.
                accessor.result = accessor.prev.result
                ' Setting resolved marks this accessor as handled. Every branch that prints sets
                ' it.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' Parameters are converted from the accessor's form before the call. Each one
                ' fills the PrintOut argument at the same position, so a two-parameter call sets
                ' only PrintOut's first two arguments.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.PrintOut(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The call is positional. To reach a later PrintOut argument, the script must also
                ' supply every argument before it.
                obj.PrintOut(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                obj.PrintOut(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                obj.PrintOut(param1, param2, param3, param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.PrintOut(param1, param2, param3, param4, param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                obj.PrintOut(param1, param2, param3, param4, param5, param6)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                obj.PrintOut(param1, param2, param3, param4, param5, param6, param7)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight parameters is the largest count this method handles. A larger count falls
                ' through every branch.
                obj.PrintOut(param1, param2, param3, param4, param5, param6, param7, param8)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns whatever accessor.result holds after the branches. When no branch matched,
            ' this is the value that was already on the accessor.
            Return accessor.result
        End Function

    End Class

    Partial Class action_charts_printout
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the element name "charts", the charts type id and the empty type id to the
            ' base constructor. The name and the type id match what CanHandle checks.
            MyBase.New("charts", attributes, ExcelChartsType.Id, EmptyType.Id)
        End Sub


        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is tested. The parameter count is not
            ' checked, so acceptance does not depend on how many arguments were given.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function


    End Class

#End Region

End Class
