' Reads or writes the RowGrand flag of an Excel pivot table through one action. Execute checks
' whether the accessor is an assignment. If it is, the boolean value is passed through
' UndoubleQuotes and stored on the pivot table. Otherwise the current flag is read and wrapped as
' a boolean. InitializeMetadata registers no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowGrandResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_pivottable_rowgrand
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken as a boolean and run through UndoubleQuotes before it is
                ' assigned.
                Dim value = UndoubleQuotes(accessor.value.BooleanVal)
                Dim env = accessor.prev.result.Obj
                env.RowGrand = value
                ' After a set, the result is the previous result, so a chained expression keeps
                ' working on the same pivot table and not on the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim env = accessor.prev.result.Obj
                Dim result = env.RowGrand

                ' The read path returns a boolean, which matches ResultTypeIds.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_pivottable_rowgrand = Nothing

        x = New action_pivottable_rowgrand(Nothing)
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowGrand"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowgrand"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowgrand"
        End Get
    End Property
#End Region

End Class
