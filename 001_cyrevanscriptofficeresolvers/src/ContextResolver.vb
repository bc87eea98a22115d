' Resolves the Context member on two kinds of Office subjects. On a command bar it is read or
' assigned as a string; on a ribbon control it is only read and returned as a generic object. The
' MEF IElementResolver export makes the class discoverable. InitializeMetadata registers one
' nested action per subject type. Each action's CanHandle tests its own subject type id against
' the previous step's result, and its Execute does the work through the shared ElementAccessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ContextResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Two actions are registered, one for command bars and one for ribbon controls. The resolver
    ''' advertises both subject types because each action only accepts its own.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbar_context As New action_commandbar_context(0)
        _actions.Add(action_commandbar_context)
        Dim action_iribboncontrol_context As New action_iribboncontrol_context(0)
        _actions.Add(action_iribboncontrol_context)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Context"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject types are given as a comma-separated list. The order matches the result list
            ' below and the registered actions: CommandBar pairs with String, and IRibbonControl
            ' pairs with Object.
            Return OfficeCommandBarType.Id & "," & OfficeIRibbonControlType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id & "," & ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.context"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "context"
        End Get
    End Property

    Public Class action_commandbar_context
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the previous result is a command bar, leaving ribbon
            ' controls to the other action.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Assigning stores the converted string on the command bar and keeps the command bar
            ' as the result, so the chain can continue on it. Reading wraps the current Context as
            ' a StringType result. Both paths set resolved.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim subj = accessor.prev.result.Obj
                subj.Context = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj = accessor.prev.result.Obj
                Dim v = subj.Context
                accessor.result = StringType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_iribboncontrol_context
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iribboncontrol", attributes, OfficeIRibbonControlType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a ribbon control from the previous step; command bars are handled by
            ' the string action above.
            If accessor.prev.result.TypeId = OfficeIRibbonControlType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Unlike the command bar action, there is no assignment branch here. Each call reads
            ' Context from the ribbon control, wraps it with ObjectType.Result, and makes it the
            ' accessor's result.
            Dim subj = accessor.prev.result.Obj
            Dim res = subj.Context
            accessor.result = ObjectType.Result(res)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
