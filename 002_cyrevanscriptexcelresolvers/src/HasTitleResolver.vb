Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported via MEF as an IElementResolver, so composition discovers it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasTitleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers two actions, one for axes and one for charts. This resolver therefore serves both
    ''' subject types under the same HasTitle name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_axis_hastitle = New action_axis_hastitle(0)
        _actions.Add(action_axis_hastitle)
        ' The chart action is added after the axis action. Each action's CanHandle tests only its
        ' own subject type id.
        Dim action_chart_hastitle = New action_chart_hastitle(0)
        _actions.Add(action_chart_hastitle)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasTitle"
        End Get
    End Property

    ''' <summary>
    ''' Joins the two subject ids with a comma. For example, axis id A and chart id C give "A,C".
    ''' This list must cover exactly the subjects of the two registered actions.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id & "," & ExcelChartType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both actions produce a boolean result, so a single result id is enough here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.hastitle"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so instance and type-level keys stay equal.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hastitle"
        End Get
    End Property

    ''' <summary>
    ''' Axis variant. It matches the first id in SubjectTypeIds.
    ''' </summary>
    Class action_axis_hastitle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The "axis" label and the axis and boolean ids here correspond to the axis part of
            ' the resolver's declared signature.
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' True only for an axis result. A chart result returns False here and is left to
        ''' action_chart_hastitle.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Setting: BooleanVal is passed through ScriptUtils.UndoubleQuotes and then assigned
            ' to HasTitle on the axis object.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasTitle = val
                ' A set returns the axis result, not a boolean, so the axis stays the subject of
                ' the chain.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Getting: the current HasTitle value is wrapped with BooleanType.Result, so the
                ' result has the boolean type id.
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.HasTitle
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Chart variant. It has the same body as the axis action but is keyed to ExcelChartType.Id,
    ''' the second id in SubjectTypeIds.
    ''' </summary>
    Class action_chart_hastitle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' True only for a chart result. An axis result returns False here and is accepted by
        ''' action_chart_hastitle's sibling instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Setting: BooleanVal goes through ScriptUtils.UndoubleQuotes before being written to
            ' HasTitle on the chart object.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasTitle = val
                ' After a set, the chart result is passed on unchanged, so the chart remains the
                ' subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Getting: reads HasTitle from the chart and wraps it with BooleanType.Result.
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.HasTitle
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            ' Returns the object stored in accessor.result by either branch.
            Return accessor.result
        End Function
    End Class
End Class
