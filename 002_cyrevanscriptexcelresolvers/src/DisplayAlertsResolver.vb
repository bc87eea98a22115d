' Lets scripts read or assign the DisplayAlerts property of an Excel application object through a
' single resolver action. CanHandle accepts the accessor only when the previous result carries the
' application type id. Execute then branches on isSettingValue, either writing the supplied value
' or reading the current one, and marks the accessor resolved in both paths.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayAlertsResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_application_displayalerts As New action_application_displayalerts(0)
        _actions.Add(action_application_displayalerts)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayAlerts"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayalerts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayalerts"
        End Get
    End Property

    Public Class action_application_displayalerts
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is keyed to the application subject type and declares a Boolean result,
            ' matching the outer resolver's type ids.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' An assignment writes the property and keeps the application object as the result, so
            ' a chained access continues on the same object. A plain read yields a Boolean-typed
            ' result instead.
            If accessor.isSettingValue Then
                ' The boolean value passes through UndoubleQuotes into a String. Assigning that
                ' String to the late-bound property leaves the conversion to Boolean to run-time
                ' binding.
                Dim valueSet As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.DisplayAlerts = valueSet
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim accessResult = obj.DisplayAlerts
                ' BooleanType.Result wraps the raw value, so the result's type id matches
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
