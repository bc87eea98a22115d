' Exposes the application-level CommandUnderlines setting to the script engine through a single
' action, exported via MEF as an IElementResolver. The action applies only when the previous step
' yielded an Excel application object. Writes assign the unquoted value and keep the application
' as the result for chaining. Reads wrap the value as an ExcelXlCommandUnderlinesType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CommandUnderlinesResolver
    Inherits AbstractExcelResolver

    Shared ReadOnly Property Id As String
        Get
            Return "excel.commandunderlines"
        End Get
    End Property

    Public Class action_application_commandunderlines
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the application type and the result is the CommandUnderlines enumeration
            ' type, the same ids that SubjectTypeIds and ResultTypeIds report.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlCommandUnderlinesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the previous result's type id, so any other subject falls
            ' through to other resolvers.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value passes through ScriptUtils.UndoubleQuotes before being assigned to
                ' CommandUnderlines. The application result is then returned, so a following step
                ' still targets the application.
                Dim aoSubject As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim oInvoker = accessor.prev.result.Obj
                oInvoker.CommandUnderlines = aoSubject
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oInvoker = accessor.prev.result.Obj
                ' The read value is wrapped by ExcelXlCommandUnderlinesType.Result so later steps
                ' see it under that type id.
                Dim oResult = oInvoker.CommandUnderlines
                accessor.result = ExcelXlCommandUnderlinesType.Result(oResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CommandUnderlines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCommandUnderlinesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Only one action is needed because the application is the sole subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 = New action_application_commandunderlines(ResolverActionAttributes.None)
        _actions.Add(Action1)
    End Sub
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "commandunderlines"
        End Get
    End Property
End Class
