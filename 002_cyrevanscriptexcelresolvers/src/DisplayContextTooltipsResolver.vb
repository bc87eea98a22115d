' Lets a script read or set the DisplayContextTooltips member on the object held by a pivot table
' result. The exported resolver describes itself through its name, id and type ids, and it
' registers one nested action. That action's CanHandle accepts only a previous result typed as a
' pivot table. Execute then writes or reads the member and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

''' <summary>
''' Export publishes the class under the IElementResolver contract so that an MEF container can
''' discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayContextTooltipsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivottable_displaycontexttooltips(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayContextTooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Keep this in step with the subject id that is passed to the action's constructor and
            ' tested in CanHandle.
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
            Return "excel.displaycontexttooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaycontexttooltips"
        End Get
    End Property

    Public Class action_pivottable_displaycontexttooltips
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
                ' In set mode, BooleanVal is passed through ScriptUtils.UndoubleQuotes and
                ' assigned as text to the member.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayContextTooltips = value
                End With
                ' Setting yields the pivot table result itself rather than the new value, so the
                ' chain keeps the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayContextTooltips
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
