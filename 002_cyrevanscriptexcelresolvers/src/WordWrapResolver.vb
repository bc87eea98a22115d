' Reads or sets the WordWrap setting of an Excel TextFrame2 from a script, and types the result as
' the Office tri-state type. The single registered action accepts only a TextFrame2 as the
' previous chain result. Execute branches on accessor.isSettingValue, either assigning the
' unquoted script value or reading and wrapping the current setting.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WordWrapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textframe2_wordwrap([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WordWrap"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Tri-state type from the Office set; Execute's read branch wraps with the same type.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.wordwrap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "wordwrap"
        End Get
    End Property

    Public Class action_textframe2_wordwrap
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact match on the TextFrame2 id; a subject of any other type makes this action
            ' return False.
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value reaches WordWrap as a String after UndoubleQuotes, not as a
                ' tri-state value.
                Dim value_str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim subject_obj = accessor.prev.result.Obj
                subject_obj.WordWrap = value_str
                ' The text frame stays the result, so a write does not yield the new WordWrap
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject_obj = accessor.prev.result.Obj
                Dim result_obj = subject_obj.WordWrap

                ' On a read the raw value is wrapped so its TypeId matches ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
