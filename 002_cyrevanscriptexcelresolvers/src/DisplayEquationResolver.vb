' Lets scripts toggle or inspect the DisplayEquation member of a trendline object. The exported
' resolver declares a trendline subject and a boolean result, and it registers one nested action
' during metadata setup. That action's CanHandle accepts only a previous result whose TypeId is
' the trendline id. Its Execute writes or reads the member on that result's object and flags the
' accessor as resolved.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayEquationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Exactly one action is registered, constructed with an attributes value of 0 and placed
        ' in the inherited _actions list.
        Dim action = New action_trendline_displayequation(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayEquation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTrendlineType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayequation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayequation"
        End Get
    End Property

    Public Class action_trendline_displayequation
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For example, a trendline result yields True, while a pivot table or workbook result
            ' yields False.
            If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayEquation = value
                End With
                ' After assignment, the chain continues with the trendline result rather than with
                ' the boolean that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayEquation
                    ' Read mode wraps the trendline's current member value with
                    ' BooleanType.Result.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
