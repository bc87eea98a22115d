' Gets or sets the menu animation style of a command bars object from script. Execute branches on
' accessor.isSettingValue. A set converts the incoming value to a string, strips surrounding
' double quotes, assigns it late-bound and hands the command bars object on. A get reads the
' member and wraps it with the menu animation type. CanHandle admits only a prior result with the
' command bars type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MenuAnimationStyleResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbars_menuanimationstyle
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, OfficeMsoMenuAnimationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the mask setter, every value goes through CStr first, so a non-string
                ' value becomes text before the quotes are stripped, and a value that CStr cannot
                ' convert throws InvalidCastException here.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim parent As Object = accessor.prev.result.Obj
                ' The string is assigned as is; converting it to the member's enumerated type is
                ' left to the late-bound set at run time, which throws if the text does not
                ' convert.
                parent.MenuAnimationStyle = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim parent As Object = accessor.prev.result.Obj
                Dim result As Object
                result = parent.MenuAnimationStyle
                accessor.result = OfficeMsoMenuAnimationType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_commandbars_menuanimationstyle(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MenuAnimationStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoMenuAnimationType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.menuanimationstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "menuanimationstyle"
        End Get
    End Property
End Class
