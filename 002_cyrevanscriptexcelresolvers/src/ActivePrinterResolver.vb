' Reads or assigns ActivePrinter on an application result. The class is exported through MEF as an
' IElementResolver, with one action registered in InitializeMetadata. Execute branches on
' accessor.isSettingValue, so one action serves both reading the printer name and assigning it. It
' is the only resolver here with such a branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActivePrinterResolver
    Inherits AbstractExcelResolver

    Public Class action_application_activeprinter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result type is StringType, which matches ResultTypeIds, although an assignment
            ' returns the application instead.
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' In the assigning branch, the script's string value goes through
            ' ScriptUtils.UndoubleQuotes before it is stored on the application object.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subject = accessor.prev.result.Obj
                subject.ActivePrinter = value
                ' After an assignment the previous result, the application, is passed through
                ' unchanged, so a chain keeps working on the application and not on a string.
                accessor.result = accessor.prev.result
                accessor.resolved = True

                Return accessor.result
            Else
                Dim subject = accessor.prev.result.Obj
                Dim obj = subject.ActivePrinter
                ' When reading, the member's value is converted with CType to String before it is
                ' wrapped as a string result.
                accessor.result = StringType.Result(CType(obj, String))
                accessor.resolved = True
                Return accessor.result

            End If
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_application_activeprinter(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActivePrinter"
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
            Return "excel.activeprinter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activeprinter"
        End Get
    End Property
End Class
