' Answers whether a given language is marked as preferred for editing, using a language-settings
' object as subject and a language id as argument. InitializeMetadata registers one action with a
' single "lid" parameter. CanHandle accepts it when the previous step produced language settings.
' Execute parses the argument, queries the subject and returns the answer as a Boolean result.
' There is no assignment branch, so scripts can only read the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Check if Language is Preferred for Editing
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LanguagePreferredForEditingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'languagesettings
        '[languagepreferredforediting(lid)]
        Dim action_languagesettings_languagepreferredforediting _
            = New action_languagesettings_languagepreferredforediting(
                ResolverActionAttributes.None)
        ' The "lid" parameter is typed as MsoLanguageID; its value reaches Execute through
        ' accessor.param1.
        action_languagesettings_languagepreferredforediting.Add(
            New ElementResolverParameter("lid", OfficeMsoLanguageIDType.Id, False))
        _actions.Add(action_languagesettings_languagepreferredforediting)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LanguagePreferredForEditing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeLanguageSettingsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.languagepreferredforediting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "languagepreferredforediting"
        End Get
    End Property

    Public Class action_languagesettings_languagepreferredforediting
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("languagesettings", attributes,
                OfficeLanguageSettingsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Matching is by the previous result's type id alone; the argument is not inspected
            ' until Execute runs.
            If accessor.prev.result.TypeId = OfficeLanguageSettingsType.Id _
            Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            ' Execute does not validate the argument itself; it relies on ParseAccessorParam for
            ' the conversion before calling the subject.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result = subject.LanguagePreferredForEditing(param1)
            ' The answer is wrapped as a Boolean result, matching ResultTypeIds, and the same
            ' object is stored on the accessor and returned.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
