' Maps the ShowPageMultipleItemLabel setting of an Excel pivot table onto a script property with
' id "excel.showpagemultipleitemlabel". InitializeMetadata registers one action, which needs no
' parameters. That action is chosen only when the preceding element evaluated to a pivot table. In
' Execute, an assignment stores the converted value and yields the pivot table again, while a
' plain access returns the current setting wrapped as a Boolean.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowPageMultipleItemLabelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action exists, so pivot tables are the sole subject type this resolver handles.
        Dim action_showpagemultipleitemlabel_pivottable As New action_pivottable_showpagemultipleitemlabel(0)
        _actions.Add(action_showpagemultipleitemlabel_pivottable)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPageMultipleItemLabel"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showpagemultipleitemlabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpagemultipleitemlabel"
        End Get
    End Property


    Public Class action_pivottable_showpagemultipleitemlabel
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The input type id here must agree with the check in CanHandle and with
            ' SubjectTypeIds; otherwise the metadata would advertise a subject that the action
            ' never accepts.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' For an assignment, the value comes from accessor.value.BooleanVal after
                ' ScriptUtils.UndoubleQuotes and is then written to the pivot table.
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowPageMultipleItemLabel = b
                ' Reusing the previous result means an assignment expression evaluates to the
                ' pivot table itself, so a chained step acts on that same table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPageMultipleItemLabel
                ' On a read, BooleanType.Result tags the value with the Boolean type id so the
                ' next step knows how to treat it.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
