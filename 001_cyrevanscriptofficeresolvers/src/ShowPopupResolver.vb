' Lets a script open an Office command bar as a popup, optionally at a given position. One action
' is registered with two object-typed parameters named x and y. Its CanHandle admits the element
' only after a command bar. Its Execute picks one of three late-bound ShowPopup calls according to
' how many arguments the accessor carries.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowPopupResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_commandbar_showpopup As New action_commandbar_showpopup(0)
        ' The names x and y are metadata only; Execute reads the values by position from param1
        ' and param2.
        Dim param0_action_commandbar_showpopup As New ElementResolverParameter("x", cyrevan.script.common.ObjectType.Id, False)
        action_commandbar_showpopup.Add(param0_action_commandbar_showpopup)

        Dim param1_action_commandbar_showpopup As New ElementResolverParameter("y", cyrevan.script.common.ObjectType.Id, False)
        action_commandbar_showpopup.Add(param1_action_commandbar_showpopup)

        _actions.Add(action_commandbar_showpopup)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPopup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.showpopup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowPopupResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showpopup"
        End Get
    End Property

    Public Class action_commandbar_showpopup
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            Select Case accessor.prev.result.TypeId
                Case OfficeCommandBarType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Branches are tested in the order 0, 1, then 2 arguments. For example, a script call
            ' with one argument takes the middle branch and calls ShowPopup(p1) with no second
            ' argument.
            If accessor.Has0Params Then
                Dim baseObj As Object = accessor.prev.result.Obj
                baseObj.ShowPopup()
                ' The command bar itself is kept as the result in every branch, so the chain
                ' continues on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim baseObj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                baseObj.ShowPopup(p1)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim baseObj As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both arguments go through ScriptUtils.ParseAccessorParam and are matched to
                ' ShowPopup by position.
                baseObj.ShowPopup(p1, p2)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            ' With more than two arguments no branch runs, so accessor.result and
            ' accessor.resolved are left as they were and that earlier result is returned.
            Return accessor.result
        End Function

    End Class

End Class
