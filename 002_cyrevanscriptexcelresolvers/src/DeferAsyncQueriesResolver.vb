' Lets scripts read and assign DeferAsyncQueries on an Excel application value, exported via MEF
' as an IElementResolver. InitializeMetadata adds one nested action that accepts application
' subjects only. Execute branches on accessor.isSettingValue. A set routes BooleanVal through
' UndoubleQuotes into a String and assigns it by late binding. A get wraps the current value as a
' boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DeferAsyncQueriesResolver
    Inherits AbstractExcelResolver

    Public Class action_application_deferasyncqueries
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any previous result that is not an application is declined.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean script value is held as a String after UndoubleQuotes; that string
                ' is what reaches the live object.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DeferAsyncQueries = s
                ' The application remains the result after a set, so further members resolve
                ' against it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DeferAsyncQueries
                ' Reads come back as BooleanType results, matching ResultTypeIds.
                accessor.result = BooleanType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_deferasyncqueries As New action_application_deferasyncqueries(Nothing)
        _actions.Add(action_application_deferasyncqueries)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DeferAsyncQueries"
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
            Return "excel.deferasyncqueries"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "deferasyncqueries"
        End Get
    End Property
End Class
