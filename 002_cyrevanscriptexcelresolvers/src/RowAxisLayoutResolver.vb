' Lets a script set the row axis layout of an Excel pivot table. One nested action is registered,
' and it takes a single parameter typed with the layout-row type id. Execute parses that parameter
' and passes it to RowAxisLayout on the object held by the previous result. Nothing from the call
' is kept: the accessor's result becomes an empty-type value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowAxisLayoutResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_pivottable_rowaxislayout
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The empty result type makes this a command with no usable value, which matches
            ' ResultTypeIds.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim env = accessor.prev.result.Obj
            ' param1 is the single RowLayout parameter declared in InitializeMetadata.
            Dim RowLayout = ParseAccessorParam(accessor.param1)

            env.RowAxisLayout(RowLayout)

            ' The previous result is not passed on, so anything chained after this call sees an
            ' empty result rather than the pivot table.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_pivottable_rowaxislayout = Nothing

        x = New action_pivottable_rowaxislayout(Nothing)
        x.Add(New ElementResolverParameter("RowLayout", ExcelXlLayoutRowTypeType.Id, False))
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowAxisLayout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowaxislayout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowaxislayout"
        End Get
    End Property
#End Region

End Class
