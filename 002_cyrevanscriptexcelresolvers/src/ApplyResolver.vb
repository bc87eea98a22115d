' Lets a script call Apply on an Excel shape, shape range or sort object, with no arguments and no
' value returned. InitializeMetadata registers three actions, one per subject type, and each
' action's CanHandle accepts only when the previous element's result carries its type id. Every
' Execute fetches the underlying object from that previous result, invokes Apply by late binding
' and reports an empty result, so the call yields nothing to read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ApplyResolver
    Inherits AbstractExcelResolver

    Public Class action_shape_apply
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev.result, so a previous element in the chain is a precondition;
            ' only shape values match.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not check isSettingValue or parameters; every call that reaches it
            ' invokes Apply once.
            Dim obj As Object = accessor.prev.result.Obj
            obj.Apply()
            ' An empty result marks the call as done without a value, matching the EmptyType id
            ' given to the base constructor.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_apply
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only shape range values, so a shape and a shape range reach different
            ' actions even though both bodies do the same.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            obj.Apply()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sort_apply
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSortType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' The late-bound Apply acts on whatever state the sort object already holds; this
            ' action passes no settings of its own.
            obj.Apply()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registration order is shape, shape range, sort; each action gets Nothing attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actShapeApply As New action_shape_apply(Nothing)
        _actions.Add(actShapeApply)
        Dim actShapeRangeApply As New action_shaperange_apply(Nothing)
        _actions.Add(actShapeRangeApply)
        Dim actSortApply As New action_sort_apply(Nothing)
        _actions.Add(actSortApply)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Apply"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three ids joined by commas, e.g. A, B and C give "A,B,C", listing every subject an
            ' action above handles.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id & "," & ExcelSortType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.apply"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "apply"
        End Get
    End Property

End Class
