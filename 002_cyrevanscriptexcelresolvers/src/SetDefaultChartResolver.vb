' Lets scripts call SetDefaultChart on an Excel chart with one Name argument and no result. A
' single action is registered. It accepts only chart subjects, parses the argument, makes the call
' by late binding and then reports an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class SetDefaultChartResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_setdefaultchart As action_chart_setdefaultchart = New action_chart_setdefaultchart(Nothing)
        ' Typed by ObjectType.Id rather than StringType.Id, so the metadata does not restrict the
        ' argument to a string.
        Dim parameter_Name As ElementResolverParameter = New ElementResolverParameter("Name", ObjectType.Id, False)
        action_chart_setdefaultchart.Add(parameter_Name)
        _actions.Add(action_chart_setdefaultchart)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetDefaultChart"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.setdefaultchart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return SetDefaultChartResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setdefaultchart"
        End Get
    End Property

    Class action_chart_setdefaultchart
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only chart subjects match, and no other action is registered in this resolver.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)
            ' This local Name holds the parsed argument from param1; it is not the resolver's Name
            ' property.
            Dim Name As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Any return value is ignored, and exceptions from the late-bound call pass straight
            ' out of Execute.
            obj.SetDefaultChart(Name)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
