' Makes the DisplayEmptyRow member of a pivot table object readable and writable from scripts. The
' MEF-exported resolver reports its name, id, image key, pivot table subject and boolean result.
' It registers one nested action. That action's CanHandle accepts only a pivot table result from
' the previous step. Its Execute then assigns the supplied boolean or wraps the current value, and
' it marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

''' <summary>
''' Export lets an MEF composition container find this class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayEmptyRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivottable_displayemptyrow(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayEmptyRow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Keep this consistent with the subject id in the action's constructor and the
            ' comparison in CanHandle.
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
            Return "excel.displayemptyrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayemptyrow"
        End Get
    End Property

    Public Class action_pivottable_displayemptyrow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Set mode passes BooleanVal through ScriptUtils.UndoubleQuotes and stores the
                ' text in the pivot table's member.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayEmptyRow = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayEmptyRow
                    ' Read mode turns the raw member value into a result via BooleanType.Result.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
