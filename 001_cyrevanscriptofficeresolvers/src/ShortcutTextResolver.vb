' Exposes the ShortcutText property of a command bar button to the script engine as the element
' "ShortcutText", which can be both read and assigned. The class is exported through MEF as an
' IElementResolver. InitializeMetadata registers one action. That action's CanHandle accepts the
' element only when the preceding element in the chain produced a command bar button. Its Execute
' then reads or writes the property on that button's underlying object.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShortcutTextResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is built with attributes 0 and is the only entry in _actions, so every
        ' ShortcutText access on a button goes through it.
        Dim action_commandbarbutton_shortcuttext As New action_commandbarbutton_shortcuttext(0)
        _actions.Add(action_commandbarbutton_shortcuttext)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShortcutText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.shortcuttext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShortcutTextResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "shortcuttext"
        End Get
    End Property

    Public Class action_commandbarbutton_shortcuttext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Dispatch is on the type id of the previous element's result; any other subject type
            ' falls through to False.
            Select Case accessor.prev.result.TypeId
                Case OfficeCommandBarButtonType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The assigned script value is taken in its string form and passed through
                ' ScriptUtils.UndoubleQuotes before it is written.
                Dim NewVal As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim baseObj As Object = accessor.prev.result.Obj
                ' This is a late-bound call: ShortcutText is looked up by name on the underlying
                ' object at run time, so a missing member fails here rather than at compile time.
                baseObj.ShortcutText = NewVal
                ' On assignment the button itself stays the chain's result rather than the new
                ' text, so the expression keeps referring to the button.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim baseObj As Object = accessor.prev.result.Obj
                Dim NewVal As Object = baseObj.ShortcutText
                ' On read, the returned value is cast to String and wrapped as a script string
                ' result.
                accessor.result = cyrevan.script.common.StringType.Result(CType(NewVal, String))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
