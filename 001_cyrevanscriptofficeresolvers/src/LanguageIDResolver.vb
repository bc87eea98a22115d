' Provides LanguageID lookups for two different subjects. On a language-settings object the id is
' read by passing a language-id argument. On a TextRange2 it is a plain property that can also be
' assigned. InitializeMetadata registers both actions in _actions, and each action's CanHandle
' selects itself by the previous result's type id, so a given subject matches only one of them.
' The first action returns an Integer; the second returns an MsoLanguageID result, or the text
' range itself when setting.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get LanguageID Setting
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LanguageIDResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'languagesettings
        '[languageid(lid)]
        Dim action_languagesettings_languageid _
            = New action_languagesettings_languageid(ResolverActionAttributes.None)
        ' The single parameter, named "Id", is typed as an app-language id; Execute reads its
        ' value from accessor.param1.
        action_languagesettings_languageid.Add(
            New ElementResolverParameter("Id", OfficeMsoAppLanguageIDType.Id, False))
        _actions.Add(action_languagesettings_languageid)

        'textrange2
        '[languageid]
        '[languageid=obj]
        Dim action_textrange2_languageid _
            = New action_textrange2_languageid(ResolverActionAttributes.None)
        _actions.Add(action_textrange2_languageid)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LanguageID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list with one entry per registered action: language settings first,
            ' text range second.
            Return OfficeLanguageSettingsType.Id & "," &
                OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The two result types follow the same order: Integer for the language-settings
            ' action, MsoLanguageID for the text-range action.
            Return IntegerType.Id & "," &
                OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.languageid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "languageid"
        End Get
    End Property

    Public Class action_languagesettings_languageid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("languagesettings", attributes,
                OfficeLanguageSettingsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Accepts only language-settings subjects, so this action never claims a TextRange2
            ' step.
            If accessor.prev.result.TypeId = OfficeLanguageSettingsType.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            ' ParseAccessorParam converts the raw first argument, which is then passed to
            ' LanguageID as if it were an indexed property.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result = subject.LanguageID(param1)
            ' The answer is wrapped as an Integer result, even though the argument is typed as an
            ' app-language id.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Class action_textrange2_languageid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes,
                OfficeTextRange2Type.Id, OfficeMsoLanguageIDType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Returns True only for TextRange2 subjects, which keeps this action apart from the
            ' language-settings one.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The assigned value is taken as AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before assignment; no numeric conversion happens
                ' here.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject = accessor.prev.result.Obj
                subject.LanguageID = value
                ' After assignment the step's result is the text range itself, not the language id
                ' that was set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.LanguageID
                ' Reading wraps the value as an MsoLanguageID result, unlike the language-settings
                ' action, which yields an Integer.
                accessor.result = OfficeMsoLanguageIDType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class
