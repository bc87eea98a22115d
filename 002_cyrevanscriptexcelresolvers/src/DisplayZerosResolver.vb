' Lets scripts read or set the DisplayZeros flag on either an Excel window or a worksheet view,
' with a boolean as the declared result. Two actions are registered, one per subject type. Each
' action's CanHandle accepts only its own type id from the preceding element, so the engine can
' pick the matching one. Each Execute branches on accessor.isSettingValue: setting writes the flag
' and passes the subject through as the result, while getting wraps the current value in a
' BooleanType result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DisplayZerosResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayZeros"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject list joins two type ids with a comma, one for each action registered in
            ' InitializeMetadata.
            Return ExcelWindowType.Id + "," + ExcelWorksheetViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayzeros"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayzeros"
        End Get
    End Property

    ''' <summary>
    ''' Neither action declares parameters; both read or assign the property directly on the
    ''' preceding object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As IElementResolverAction

        action1 = New action_window_displayzeros(ResolverActionAttributes.None)
        Me._actions.Add(action1)

        action1 = New action_worksheetview_displayzeros(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Class action_window_displayzeros
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String

                ' CStr turns the boolean into "True" or "False". The late-bound assignment below
                ' leaves the conversion back to the property's own type to run-time binding.
                value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                With accessor.prev.result.Obj
                    .DisplayZeros = value
                End With

                ' The result is the window itself rather than the new value, so a following
                ' element continues from the same window after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim result As Object

                With accessor.prev.result.Obj
                    ' The read goes through the same late-bound object, and the raw value is
                    ' handed untyped to BooleanType.Result.
                    result = .DisplayZeros
                End With

                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    Public Class action_worksheetview_displayzeros
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Same logic as the window action, but bound to worksheet views. Its CanHandle checks
            ' this type id instead of the window's.
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String

                ' The value is converted the same way as in the window action before it is
                ' assigned to the view.
                value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                With accessor.prev.result.Obj
                    .DisplayZeros = value
                End With

                ' As with windows, the setter yields the worksheet view itself rather than the
                ' boolean that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim result As Object

                With accessor.prev.result.Obj
                    result = .DisplayZeros
                End With

                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
