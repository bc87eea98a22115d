' Lets scripts invoke ShowPages on an Excel pivot table through the resolver "excel.showpages".
' InitializeMetadata describes one action with a single PageField parameter. CanHandle accepts the
' step when the previous result is a pivot table. Execute calls ShowPages either with no argument
' or with one parsed argument, and wraps its return as an object result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowPagesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_showpages_pivottable As New action_pivottable_showpages(0)
        ' PageField is the only parameter described, and Execute forwards at most one argument to
        ' match it.
        Dim pagefield_o As ElementResolverParameter = New ElementResolverParameter("PageField", ObjectType.Id, False)
        action_showpages_pivottable.Add(pagefield_o)
        _actions.Add(action_showpages_pivottable)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPages"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showpages"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpages"
        End Get
    End Property


    Public Class action_pivottable_showpages
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The choice depends only on the previous result's type id being the pivot table id.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With no arguments, ShowPages is called bare; with one,
            ' ScriptUtils.ParseAccessorParam converts it first. With two or more, neither branch
            ' runs, the accessor is not marked resolved, and its current result is returned
            ' unchanged.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPages
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = subject.ShowPages(param1)
                ' ObjectType.Result wraps the return value as a generic object, which matches the
                ' ObjectType id given in ResultTypeIds and in the constructor.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
