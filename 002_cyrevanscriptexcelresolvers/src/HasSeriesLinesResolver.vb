Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported through MEF as an IElementResolver, so it can be discovered by composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasSeriesLinesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single chart-group action. It is the only way this resolver handles a subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartgroup_hasserieslines = New action_chartgroup_hasserieslines(0)
        _actions.Add(action_chartgroup_hasserieslines)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasSeriesLines"
        End Get
    End Property

    ''' <summary>
    ''' Must equal the chart-group id passed to the action's base constructor, so the declared
    ''' subject and CanHandle agree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.hasserieslines"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, keeping the instance and type-level keys identical.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hasserieslines"
        End Get
    End Property

    Class action_chartgroup_hasserieslines
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The "chartgroup" label and the chart-group and boolean ids repeat SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' True only for a previous result typed ExcelChartGroupType.Id. An axis result, for
        ''' example, returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Setting: BooleanVal is passed through ScriptUtils.UndoubleQuotes, then written to
            ' HasSeriesLines on the chart-group object.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.HasSeriesLines = val
                ' A set yields the chart group itself, not a boolean, so further steps continue on
                ' the chart group.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading: the current HasSeriesLines value is wrapped with BooleanType.Result, so
                ' the result carries the boolean type id.
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.HasSeriesLines
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            ' Returns the object stored in accessor.result by either branch.
            Return accessor.result
        End Function
    End Class
End Class
