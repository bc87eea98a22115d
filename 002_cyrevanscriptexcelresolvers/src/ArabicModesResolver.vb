' Reads and sets the ArabicModes setting of Excel spelling options from a script. One action is
' registered, and it matches when the previous result is a spelling-options value. On assignment
' it writes the property and passes the subject on; on a read it wraps the value as an ArabicModes
' enumeration result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ArabicModesResolver
    Inherits AbstractExcelResolver

    Public Class action_spellingoptions_arabicmodes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, ExcelXlArabicModesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Depends on accessor.prev having a result; any other subject type makes the action
            ' decline.
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Takes AnyVal rather than a typed value, passes it through UndoubleQuotes and
                ' assigns the resulting string through late binding.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.ArabicModes = v
                ' Returning the previous result keeps the spelling-options object as the current
                ' value after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim mr As Object = obj.ArabicModes
                ' A read wraps the raw value with ExcelXlArabicModesType.Result, the type also
                ' reported by ResultTypeIds.
                accessor.result = ExcelXlArabicModesType.Result(mr)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim actSpellingOptionsArabicModes As New action_spellingoptions_arabicmodes(Nothing)
        _actions.Add(actSpellingOptionsArabicModes)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ArabicModes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlArabicModesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.arabicmodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "arabicmodes"
        End Get
    End Property

End Class
