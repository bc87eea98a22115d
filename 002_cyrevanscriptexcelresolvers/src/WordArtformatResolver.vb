' Reads or sets the WordArtformat of an Excel TextFrame2 object from a script. The result type
' comes from the Office type set imported from cyrevan.script.office rather than from an Excel
' type. One action is registered, and its CanHandle admits only a TextFrame2 subject. Execute
' either assigns the unquoted script value and keeps the text frame as the chain's result, or
' reads the current value and wraps it as a preset text effect result.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WordArtformatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textframe2_wordartformat([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WordArtformat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Single subject id, matching the one action's CanHandle check.
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This type comes from the cyrevan.script.office import; it must match the
            ' constructor's result id and the wrapper used in the read branch.
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.wordartformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "wordartformat"
        End Get
    End Property

    Public Class action_textframe2_wordartformat
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoPresetTextEffectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken from AnyVal, passed through ScriptUtils.UndoubleQuotes and
                ' assigned as a String; this code does no conversion to the effect type.
                Dim value_str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject_obj = accessor.prev.result.Obj
                subject_obj.WordArtformat = value_str
                ' Returning the previous result keeps the text frame as the chain's subject after
                ' the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject_obj = accessor.prev.result.Obj
                Dim result_obj = subject_obj.WordArtformat

                ' Reads and writes use the same member name, so renaming WordArtformat means
                ' changing both branches.
                accessor.result = OfficeMsoPresetTextEffectType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
