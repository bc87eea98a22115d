' Gives scripts read and write access to the ShowPivotTableFieldList flag of an Excel workbook,
' registered as "excel.showpivottablefieldlist". InitializeMetadata adds one action that takes no
' parameters. CanHandle lets it run only after a step that produced a workbook. Execute either
' stores an assigned value and yields the workbook again, or returns the current flag wrapped as a
' Boolean.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowPivotTableFieldListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is constructed with attributes 0 and no parameter descriptions, so only
        ' property reads and assignments reach Execute.
        Dim action_showpivottablefieldlist_workbook As New action_workbook_showpivottablefieldlist(0)
        _actions.Add(action_showpivottablefieldlist_workbook)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPivotTableFieldList"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showpivottablefieldlist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpivottablefieldlist"
        End Get
    End Property


    Public Class action_workbook_showpivottablefieldlist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The selection rests entirely on the previous result's type id being the workbook id.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' For an assignment, the value is taken from accessor.value.BooleanVal after
                ' ScriptUtils.UndoubleQuotes and is then written to the workbook's
                ' ShowPivotTableFieldList.
                Dim b = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.ShowPivotTableFieldList = b
                ' The assignment's result is the workbook itself, so a further step in the same
                ' chain keeps operating on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowPivotTableFieldList
                ' A read wraps the flag with BooleanType.Result, matching the Boolean id passed to
                ' the constructor.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
