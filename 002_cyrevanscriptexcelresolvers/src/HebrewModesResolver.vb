' Gets or sets HebrewModes on a spelling-options object for the script engine, exported via MEF as
' an IElementResolver. The single action applies when the preceding chain result has the
' spelling-options type id. A read wraps the value in the Hebrew-modes enumeration type, so later
' elements see that type id. A write returns the subject, so the chain continues on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HebrewModesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registers the one action with Nothing attributes.
        Dim a1 As New action_spellingoptions_hebrewmodes(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HebrewModes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlHebrewModesType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hebrewmodes"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hebrewmodes"
        End Get
    End Property
#Region "actions"

    Public Class action_spellingoptions_hebrewmodes
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, ExcelXlHebrewModesType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the previous result's type id is tested.
            If Not accessor.Prev.Result.TypeId = ExcelSpellingOptionsType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is unquoted but not typed, so the late-bound assignment receives the
                ' script's value unchecked against the enumeration.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim spellingoptions As Object = accessor.Prev.Result.Obj
                spellingoptions.HebrewModes = value
                ' The result after an assignment is the spelling-options subject itself.
                accessor.result = accessor.Prev.Result
                accessor.resolved = True
            Else
                Dim spellingoptions As Object = accessor.Prev.Result.Obj
                Dim value = spellingoptions.HebrewModes
                ' ExcelXlHebrewModesType.Result tags the value with the enumeration type id
                ' instead of a plain integer one.
                accessor.result = ExcelXlHebrewModesType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class
#End Region

End Class
