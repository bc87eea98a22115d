' Exposes "UpBars" as a getter that turns an Excel chart group into its up-bars object. One action
' is registered. It accepts only a previous result typed as a chart group, and its Execute reads
' the UpBars member and wraps the value as a new typed result. That typed result is what lets
' later elements in the chain resolve against the up bars.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UpBarsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UpBars"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartGroupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result is a real Excel type, unlike the empty results of the
            ' action-style resolvers, and it matches what Execute wraps.
            Return ExcelUpBarsType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.upbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "upbars"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' No parameters are declared for the one registered action.
        Dim o = New action_chartgroup_upbars(ResolverActionAttributes.None)
        _actions.Add(o)
    End Sub

    Public Class action_chartgroup_upbars
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ExcelUpBarsType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a chart-group result is accepted as the subject.
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Execute does not check accessor.isSettingValue, so it always reads the property.
            Dim o = accessor.prev.result.Obj

            Dim cret = o.UpBars

            ' Wrapping the value with ExcelUpBarsType gives the next step the up-bars type id,
            ' which its own CanHandle checks.
            accessor.result = ExcelUpBarsType.Result(cret)

            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
