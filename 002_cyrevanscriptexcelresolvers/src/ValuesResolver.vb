' Exported through MEF as an IElementResolver, this resolver supplies a "Values" element for Excel
' scenario and Excel series subjects. InitializeMetadata registers one action per subject type.
' During resolution, each action's CanHandle checks the type id of the preceding accessor's
' result. Execute then reads, or for a series also assigns, the Values member of that result's
' object, and marks the accessor resolved. Values that are read come back wrapped as an
' object-type result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ValuesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim new_scenario_values = New action_scenario_values(ResolverActionAttributes.None)
        ' The scenario action declares a single Index parameter, used by its one-parameter form.
        Dim param1 = New ElementResolverParameter("Index", ObjectType.Id, False)
        new_scenario_values.Add(param1)
        _actions.Add(new_scenario_values)

        Dim new_series_values = New action_series_values(ResolverActionAttributes.None)
        _actions.Add(new_series_values)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Values"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-joined ids let this resolver apply to either a scenario or a series
            ' subject.
            Return ExcelScenarioType.Id + "," + ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.values"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "values"
        End Get
    End Property

    Class action_scenario_values
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Dispatch relies on this check, so a scenario action is chosen only when the previous
        ''' element resolved to a scenario.
        ''' </summary>
        Public Overrides Function CanHandle(Resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = ExcelScenarioType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(Resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Zero parameters return the whole Values and one parameter indexes into it. With more
            ' parameters neither branch runs, so the existing result is returned and resolved
            ' stays unset.
            If accessor.Has0Params Then

                Dim scenario = accessor.prev.result.Obj

                Dim values = scenario.Values

                accessor.result = ObjectType.Result(values)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then

                Dim scenario = accessor.prev.result.Obj

                ' The raw parameter is parsed before it is used as the index into the scenario's
                ' Values.
                Dim id = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim values = scenario.Values(id)

                accessor.result = ObjectType.Result(values)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_series_values
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' The series action is selected only when the previous result is a series.
        ''' </summary>
        Public Overrides Function CanHandle(Resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim prevType = accessor.prev.result.TypeId
            If prevType = ExcelSeriesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(Resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' An assignment has its surrounding double quotes removed from the text before the
                ' text is stored on the series.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))

                Dim series = accessor.prev.result.Obj

                series.Values = value

                ' The series itself becomes the result, so later accessors keep operating on the
                ' series rather than on the assigned text.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim series = accessor.prev.result.Obj

                ' Without an assignment, the series' current Values is read and wrapped as the
                ' result.
                Dim values = series.Values

                accessor.result = ObjectType.Result(values)
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class

End Class
