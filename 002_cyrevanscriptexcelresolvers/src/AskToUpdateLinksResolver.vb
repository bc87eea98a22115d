' Binds the Excel application's AskToUpdateLinks property to a script element that can be both
' read and assigned. A single parameterless action is registered, with an application subject and
' a Boolean result. CanHandle requires the previous result to be an Excel application. Execute
' branches on accessor.isSettingValue. An assignment writes the property and keeps the application
' as the step's result, while a read returns the current value wrapped as a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AskToUpdateLinksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_application_asktoupdatelinks(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AskToUpdateLinks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.asktoupdatelinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "asktoupdatelinks"
        End Get
    End Property



    Public Class action_application_asktoupdatelinks
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr turns the Boolean into its string form, for example False becomes "False",
                ' and the string is passed through ScriptUtils.UndoubleQuotes. Late binding then
                ' hands that string to the property setter.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim application As Object = accessor.prev.result.Obj
                application.AskToUpdateLinks = value
                ' After an assignment the result stays the application object rather than a
                ' Boolean, so the accessor's result keeps the application's type id for any
                ' following step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim application As Object = accessor.prev.result.Obj
                Dim asktoupdatelinks = application.AskToUpdateLinks
                ' On a read, the late-bound property value is wrapped as a Boolean result, which
                ' matches the ResultTypeIds this resolver reports.
                accessor.result = BooleanType.Result(asktoupdatelinks)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
