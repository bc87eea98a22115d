' Lets scripts read or assign the status bar of an Excel application object. The MEF-exported
' resolver registers one action in InitializeMetadata. That action accepts an accessor whose
' previous result is an Excel application and branches on isSettingValue. Assignment writes a
' quote-stripped string and leaves the application as the result. Reading wraps whatever Excel
' returns as a generic object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class StatusBarResolver
    Inherits AbstractExcelResolver

    Public Class action_application_statusbar
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' On assignment the result stays as the previous step's result, the application, so a
            ' chain continues from the application rather than from the text just written.
            If accessor.isSettingValue Then
                ' AnyVal is forced to a string with CStr, so a non-string script value is
                ' converted before its quotes are stripped.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim app As Object = accessor.prev.result.Obj
                ' The property is set by late binding, so an object without a writable StatusBar
                ' fails at run time.
                app.StatusBar = value
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim app As Object = accessor.prev.result.Obj
                Dim bar As Object = app.StatusBar
                ' Excel's StatusBar returns either text or False, so the value is wrapped as
                ' ObjectType instead of StringType.
                accessor.result = ObjectType.Result(bar)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_application_statusbar As New action_application_statusbar(ResolverActionAttributes.default)
        _actions.Add(action_application_statusbar)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StatusBar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.statusbar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "statusbar"
        End Get
    End Property

End Class
