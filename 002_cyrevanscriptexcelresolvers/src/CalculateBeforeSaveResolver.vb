' Reads or sets the application's CalculateBeforeSave flag from script. MEF exports the resolver,
' and InitializeMetadata registers a single action for application subjects. That action accepts a
' step only when the preceding result has the application type id. Setting writes a boolean and
' hands the application back as the result; reading wraps the flag as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculateBeforeSaveResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_calculatebeforesave = New action_application_calculatebeforesave(Nothing)
        _actions.Add(action_application_calculatebeforesave)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculateBeforeSave"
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
            Return "excel.calculatebeforesave"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculatebeforesave"
        End Get
    End Property
    ''' <summary>
    ''' Execute branches on accessor.isSettingValue, so assignment and reading share this one
    ''' action.
    ''' </summary>
    Public Class action_application_calculatebeforesave
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal supplies the assigned value as a boolean before it is written to the
                ' application.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.CalculateBeforeSave = value
                ' The application, not the flag, becomes the result, so a chain after an
                ' assignment continues on the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The local is named canvas but holds the application object taken from the
                ' previous result.
                Dim canvas = accessor.prev.result.Obj
                Dim result = canvas.CalculateBeforeSave
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
