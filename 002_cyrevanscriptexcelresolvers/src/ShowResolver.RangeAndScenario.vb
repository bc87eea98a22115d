' Provides two ShowResolver actions that call Show on a range or a scenario taken from the
' previous step of an access chain. Each action accepts a step only when the preceding result
' carries its own type id. It then calls Show on the wrapped object and wraps whatever comes back
' as a generic object result. Both actions mark the accessor resolved, so the caller treats the
' step as finished.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

Partial Class ShowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' 在其中显示Range、Scenario等对象的窗体。
    ''' </summary>
    Public Class action_range_show
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers under the key "range", taking a range type id as subject and the generic
            ' object type id as result, matching the check in CanHandle and the wrapping in
            ' Execute.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact type id match qualifies, so a scenario or any other Excel object falls
            ' through to False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            Dim a = accessor.prev.result.Obj
            Dim r = a.Show()

            ' The return value of Show is wrapped with ObjectType rather than a typed result, so
            ' later steps see it only as a plain object.
            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' 在其中显示Range、Scenario等对象的窗体。
    ''' </summary>
    Public Class action_scenario_show
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Mirrors the range action but matches only the scenario type id, so the two actions
            ' never both claim a step whose result is a range.
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            Dim a = accessor.prev.result.Obj
            Dim r = a.Show()

            accessor.result = ObjectType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
