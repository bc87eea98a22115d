' Resolves DefaultSheetDirection on an Excel application value for scripts, exported via MEF as an
' IElementResolver. InitializeMetadata adds one nested action that handles application subjects.
' Execute branches on accessor.isSettingValue. Setting takes the script's integer value through
' UndoubleQuotes into a String and assigns it by late binding. Getting wraps the current value as
' an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultSheetDirectionResolver
    Inherits AbstractExcelResolver

    Public Class action_application_defaultsheetdirection
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines every subject whose type id is not the application's.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' IntegerVal is carried as a String through UndoubleQuotes; that string is what
                ' the late-bound assignment hands to the application object.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DefaultSheetDirection = s
                ' The chain stays on the application after a set, so further members can be
                ' resolved against it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DefaultSheetDirection
                ' The get path reports an integer, matching the id returned by ResultTypeIds.
                accessor.result = IntegerType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_defaultsheetdirection As New action_application_defaultsheetdirection(Nothing)
        _actions.Add(action_application_defaultsheetdirection)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultSheetDirection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaultsheetdirection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultsheetdirection"
        End Get
    End Property
End Class
