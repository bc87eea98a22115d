' Lets scripts get a chart's Axes member, and the class is found through its MEF export as an
' IElementResolver. InitializeMetadata registers a single action for chart subjects and declares
' two parameters, Type and AxisGroup. When a script calls it, the action first checks that the
' previous step in the accessor chain produced a chart. It then calls Axes late-bound on the
' underlying COM object, passing as many arguments as the script gave, and wraps what comes back
' as a plain object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.interop.excel

<Export(GetType(IElementResolver))> _
Public Class AxesResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in the same order that Execute passes param1 and param2, so Type
        ' comes first and AxisGroup second.
        Dim a As action_chart_axes = New action_chart_axes(0)
        Dim p0 As New ElementResolverParameter("Type", ObjectType.Id, False)
        a.Add(p0)
        Dim p1 As New ElementResolverParameter("AxisGroup", ExcelXlAxisGroupType.Id, False)
        a.Add(p1)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Axes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.axes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "axes"
        End Get
    End Property

    Public Class action_chart_axes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here are the same ones this resolver reports
            ' in SubjectTypeIds and ResultTypeIds.
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type tag of the previous step's result decides whether this action applies;
            ' the object itself is not inspected here.
            If (accessor.prev.result.TypeId = ExcelChartType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Chooses the call by argument count: zero arguments gives Axes(), one gives Axes(p0),
            ' and two give Axes(p0, p1), with each argument first converted by ParseAccessorParam.
            ' With three or more arguments no branch runs, resolved is not set here, and the
            ' accessor.result already present is returned.
            If accessor.Has0Params Then
                Dim o As Object = accessor.prev.result.Obj
                ' Because o is typed Object, VB looks up Axes by late binding on the COM object at
                ' run time.
                Dim ar As Object = o.Axes()
                accessor.result = ObjectType.Result(ar)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim p0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ar As Object = o.Axes(p0)
                accessor.result = ObjectType.Result(ar)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim p0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ar As Object = o.Axes(p0, p1)
                accessor.result = ObjectType.Result(ar)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
