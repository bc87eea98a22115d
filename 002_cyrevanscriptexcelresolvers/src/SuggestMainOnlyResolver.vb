' Lets scripts read and assign the SuggestMainOnly flag of spelling options objects. The resolver
' is exported through MEF as an IElementResolver and registers one action in InitializeMetadata.
' The engine uses that action's CanHandle to check that the preceding result is a spelling options
' value, then calls Execute to get or set the flag on the wrapped object. Reads come back as a
' boolean result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class SuggestMainOnlyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered for this action, and Execute never looks at the argument
        ' count, so the member is handled in its bare form.
        Dim actionSpellingoptionsSuggestmainonly As New action_spellingoptions_suggestmainonly(0)
        Me._actions.Add(actionSpellingoptionsSuggestmainonly)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SuggestMainOnly"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.suggestmainonly"
        End Get
    End Property

    Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "suggestmainonly"
        End Get
    End Property


    Public Class action_spellingoptions_suggestmainonly
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A match is decided solely by the type id of the preceding result.
            If (accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The boolean script value is routed through UndoubleQuotes and held in a String
                ' before it is assigned to the wrapped object.
                Dim value As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.SuggestMainOnly = value
                ' A write yields the spelling options object again, so a chained expression
                ' continues on it rather than on the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim res As Object = accessor.prev.result.Obj.SuggestMainOnly
                ' Reads are wrapped as a boolean result, which matches the ResultTypeIds the
                ' resolver advertises.
                accessor.result = cyrevan.script.common.BooleanType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
