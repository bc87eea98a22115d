' Reads or assigns the DisplayEmptyColumn member of a pivot table object for a script. The
' resolver, exported to MEF, declares a pivot table subject and a boolean result. It registers one
' nested action that carries out both directions. That action's CanHandle compares the previous
' result's TypeId with the pivot table id. Its Execute branches on isSettingValue to write or read
' the member, and it sets resolved in either branch.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayEmptyColumnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action instance is created with an attributes value of 0 and added to the
        ' inherited _actions collection.
        Dim action = New action_pivottable_displayemptycolumn(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayEmptyColumn"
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
            Return "excel.displayemptycolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayemptycolumn"
        End Get
    End Property

    Public Class action_pivottable_displayemptycolumn
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For example, a previous result of pivot table type returns True here, while an
            ' application or trendline result falls through to False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayEmptyColumn = value
                End With
                ' Setting returns the pivot table result rather than the assigned value, which
                ' keeps the same subject for the next step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayEmptyColumn
                    accessor.result = BooleanType.Result(value)
                    ' resolved is raised after the wrapped value is stored, so a reader sees the
                    ' flag only with a result in place.
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
