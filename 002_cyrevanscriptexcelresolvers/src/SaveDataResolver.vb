Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actPivotTable = New action_pivottable_savedata(0)
        _actions.Add(actPivotTable)

        Dim actQueryTable = New action_querytable_savedata(0)
        _actions.Add(actQueryTable)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma, pivot table first and query table
            ' second, matching the two actions registered above.
            Return ExcelPivotTableType.Id & "," & ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.savedata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savedata"
        End Get
    End Property

    Public Class action_pivottable_savedata
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In set mode the boolean from accessor.value goes through UndoubleQuotes before it is
            ' assigned. In get mode the current flag is wrapped as a boolean result.
            If accessor.isSettingValue Then
                Dim result = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.SaveData = result
                ' After an assignment the pivot table itself is handed on as the result, so the
                ' setter yields the subject rather than the new flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.SaveData
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_querytable_savedata
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The exact type id match keeps this action from claiming pivot tables, which the
            ' other action handles.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same get and set handling as the pivot table action, applied to the query table
            ' object.
            If accessor.isSettingValue Then
                Dim result = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.SaveData = result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.SaveData
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
