' Invokes the Merge method on ranges, scenario collections and style collections.
' InitializeMetadata builds three actions and attaches one declared ObjectType parameter to each
' before registering it. At run time, CanHandle picks the action by the previous result's type id.
' Execute then parses accessor.param1 with ScriptUtils.ParseAccessorParam and passes it to Merge.
' The range action returns the range itself, while the scenarios and styles actions return what
' Merge produces, wrapped as a general object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers


<Export(GetType(IElementResolver))> _
Public Class MergeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim range_merge = New action_range_merge(Nothing)
        ' The range action's single parameter, Across, is declared here. Execute decides at run
        ' time whether a script actually supplied it.
        Dim range_merge_across = New ElementResolverParameter("Across", ObjectType.Id, False)
        range_merge.Add(range_merge_across)
        _actions.Add(range_merge)
        Dim scenarios_merge = New action_scenarios_merge(Nothing)
        ' The scenarios and styles actions each get one parameter as well. Their Execute methods
        ' read param1 and pass it to Merge.
        Dim scenarios_merge_source = New ElementResolverParameter("Source", ObjectType.Id, False)
        scenarios_merge.Add(scenarios_merge_source)
        _actions.Add(scenarios_merge)
        Dim styles_merge = New action_styles_merge(Nothing)
        Dim styles_merge_workbook = New ElementResolverParameter("Workbook", ObjectType.Id, False)
        styles_merge.Add(styles_merge_workbook)
        _actions.Add(styles_merge)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Merge"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are comma-joined in registration order: range, scenarios, styles.
            Return ExcelRangeType.Id + "," + ExcelScenariosType.Id + "," + ExcelStylesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.merge"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "merge"
        End Get
    End Property

    Public Class action_range_merge
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The range action declares EmptyType as its result. Its Execute returns the range
            ' rather than any value from Merge.
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has0Params and Has1Params choose between Merge() and Merge(across). With any other
            ' parameter count, neither branch runs: resolved is not set here, and the accessor's
            ' existing result is returned.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                obj.Merge()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw script argument into the value handed to Merge.
                Dim across = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj.Merge(across)
                ' The range is passed on as the result, so the script can continue working on the
                ' merged range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_scenarios_merge
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged as a scenarios collection reaches this Execute.
            If accessor.prev.result.TypeId = ExcelScenariosType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The source argument is parsed from param1. Unlike the range action, this one makes
            ' Merge's return value the result.
            Dim source = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim val = obj.Merge(source)
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_styles_merge
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("styles", attributes, ExcelStylesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStylesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The workbook argument is parsed from param1 in the same way. Whatever Merge returns
            ' is wrapped with ObjectType.Result.
            Dim workbook = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim val = obj.Merge(workbook)
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
