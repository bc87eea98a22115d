' Resolves ChartGroups on an Excel chart, either as the whole collection or as one item picked by
' an index argument, and is exported through MEF. InitializeMetadata declares the single action
' with one parameter, named Index, of the generic object type. Execute branches on how many
' parameters the accessor received. Results are wrapped as the generic object type, not as a
' dedicated Excel type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class ChartGroupsResolver
    Inherits AbstractExcelResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_chart_chartgroups(0)
        ' Index is declared with the generic object type. Execute passes the argument through
        ' ScriptUtils.ParseAccessorParam before using it as the collection index.
        Dim p = New ElementResolverParameter("Index", ObjectType.Id, False)
        a.Add(p)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChartGroups"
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
            Return "excel.chartgroups"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "chartgroups"
        End Get
    End Property

    '////////////////////////////////////////////

    Public Class action_chart_chartgroups
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no arguments, the ChartGroups collection itself is returned; with one argument,
            ' the collection is indexed. With two or more arguments neither branch runs, so
            ' resolved is left as it was and accessor.result is returned unchanged.
            If accessor.Has0Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartGroups
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            ElseIf accessor.Has1Params Then
                With accessor.prev.result.Obj
                    Dim val = .ChartGroups(ScriptUtils.ParseAccessorParam(accessor.param1))
                    accessor.result = ObjectType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
