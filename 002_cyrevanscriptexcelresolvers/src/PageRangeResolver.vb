' Lets scripts read PageRange from a pivot table as a range value. The resolver derives from
' AbstractExcelCollectionResolver and registers one parameterless action. That action's CanHandle
' checks for a pivot table as the previous result. Its Execute reads the property through late
' binding and wraps it with the range type. There is no isSettingValue branch, so every call
' performs a read.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PageRangeResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagerange

        ' Only this one action is registered, and it carries no parameters.
        action = New action_pivottable_pagerange(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagerange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageRangeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagerange"
        End Get
    End Property

    Public Class action_pivottable_pagerange
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The pivot table subject id and the range result id given here match the resolver's
            ' own type properties.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelRangeType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' The decision rests only on the previous result's type id.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageRange: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object
            Dim r As Object
            obj = accessor.prev.result.Obj
            ' obj is typed Object, so PageRange is bound at run time; a subject without that
            ' member fails on this line.
            r = obj.PageRange
            ' Tagging the value as a range lets the next step in the chain resolve range members
            ' on it.
            accessor.result = ExcelRangeType.Result(r)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
