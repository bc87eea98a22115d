' Resolves DefaultFilePath on an Excel application value for scripts, exported via MEF as an
' IElementResolver. InitializeMetadata registers a single nested action. Its CanHandle admits only
' application subjects, and its Execute either assigns or reads the property through late binding,
' depending on accessor.isSettingValue. Reads come back as string results, while writes leave the
' application as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DefaultFilePathResolver
    Inherits AbstractExcelResolver

    Public Class action_application_defaultfilepath
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any subject other than an application type id is declined.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The string form of the script value goes through UndoubleQuotes before it
                ' reaches the live object.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DefaultFilePath = s
                ' Reusing the previous result keeps the chain positioned on the application after
                ' an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DefaultFilePath
                ' The read value is wrapped with StringType, matching the result type id declared
                ' in ResultTypeIds.
                accessor.result = StringType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_defaultfilepath As New action_application_defaultfilepath(Nothing)
        _actions.Add(action_application_defaultfilepath)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DefaultFilePath"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so the identifier is available both with and without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.defaultfilepath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "defaultfilepath"
        End Get
    End Property
End Class
