' Lets scripts read and assign the DecimalSeparator of an Excel application value, exported via
' MEF as an IElementResolver. InitializeMetadata adds one nested action, and that action accepts
' only when the preceding element resolved to an application. Execute then branches on
' accessor.isSettingValue. A set writes the string form of the script value to the wrapped object.
' A get wraps the current value as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DecimalSeparatorResolver
    Inherits AbstractExcelResolver

    Public Class action_application_decimalseparator
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id _
                           , StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests solely on the previous result's type id; the scope and context
            ' arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is taken through StrVal and ScriptUtils.UndoubleQuotes before
                ' the late-bound assignment below.
                Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o As Object = accessor.prev.result.Obj
                o.DecimalSeparator = s
                ' After a set the result stays the application itself rather than the assigned
                ' text, so anything chained after it still sees the application type id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim x As Object = o.DecimalSeparator
                ' Get path: the late-bound read is wrapped as a string result; both paths mark the
                ' accessor resolved before returning it.
                accessor.result = StringType.Result(x)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        Dim action_application_decimalseparator As New action_application_decimalseparator(Nothing)
        _actions.Add(action_application_decimalseparator)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DecimalSeparator"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.decimalseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "decimalseparator"
        End Get
    End Property
End Class
