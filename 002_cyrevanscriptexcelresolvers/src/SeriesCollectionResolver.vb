Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class SeriesCollectionResolver : Inherits AbstractExcelResolver
    Public Class action_chart_seriescollection : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Matches only a preceding result typed as a chart; chart groups go to the second action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' With no parameters, the call is made bare. With one, param1 is parsed and passed
        ''' through. Two or more parameters match no branch, so accessor.result is returned as it
        ''' was and resolved is not set here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then '无参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj

                '调用方法
                Dim v = r.SeriesCollection()

                ' The value SeriesCollection returned becomes the step's result, typed with
                ' ObjectType.Id as ResultTypeIds declares.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                '调用方法
                Dim v = r.SeriesCollection(p1)

                ' The parsed index is passed on unchecked; any range or type problem is left to
                ' SeriesCollection on the underlying object.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_chartgroup_seriescollection : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartgroup", attributes, ExcelChartGroupType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartGroupType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same branching as the chart action, applied to a chart group's object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then '无参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj

                '调用方法
                Dim v = r.SeriesCollection()

                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                '调用方法
                Dim v = r.SeriesCollection(p1)

                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_seriescollection As New action_chart_seriescollection(Nothing)
        ' Index corresponds to param1 in Execute. It is the only parameter, matching the
        ' one-argument branch.
        Dim _Index As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_chart_seriescollection.Add(_Index)

        Me._actions.Add(action_chart_seriescollection)


        Dim action_chartgroup_seriescollection As New action_chartgroup_seriescollection(Nothing)
        ' A separate parameter instance is created for the chart group action rather than reusing
        ' _Index, so each action holds its own Index entry.
        Dim _Index2 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_chartgroup_seriescollection.Add(_Index2)

        Me._actions.Add(action_chartgroup_seriescollection)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SeriesCollection"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists the two subject type ids, in the same order the actions are registered.
            Return ExcelChartType.Id + "," + ExcelChartGroupType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared id string; TypeId returns it, so the per-instance and per-type ids always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.seriescollection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "seriescollection"
        End Get
    End Property
End Class
