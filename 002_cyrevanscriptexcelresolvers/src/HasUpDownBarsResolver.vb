' Exposes the HasUpDownBars flag of a chart-group object to the script engine as an element
' resolver, exported through MEF as IElementResolver so the container can discover it.
' InitializeMetadata registers one nested action. When a script chain reaches this element after a
' value with the chart-group type id, that action either writes the flag or reads it and wraps it
' as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HasUpDownBarsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the single action, with Nothing for its attributes, to the inherited _actions list;
    ''' supporting another subject type would mean adding another action here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_chartgroup_hasupdownbars(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HasUpDownBars"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared so other code can name this resolver's type id without an instance; TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hasupdownbars"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hasupdownbars"
        End Get
    End Property
#Region "actions"

    Public Class action_chartgroup_hasupdownbars
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the type id of the preceding element's result is checked; if Prev or its Result
            ' is Nothing, a NullReferenceException is raised here.
            If Not accessor.Prev.Result.TypeId = ExcelChartGroupType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim chartgroup As Object = accessor.Prev.Result.Obj
                ' Late-bound call on an Object, resolved at run time, so a subject without this
                ' member fails here rather than at compile time.
                chartgroup.HasUpDownBars = value
                ' An assignment yields the subject itself, not the new value, so the chain keeps
                ' acting on the same chart group.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim chartgroup As Object = accessor.Prev.Result.Obj
                Dim value = chartgroup.HasUpDownBars
                accessor.result = cyrevan.script.common.BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
