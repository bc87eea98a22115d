' Reads or assigns the SubtotalName text of an Excel pivot field from a script. The exported
' resolver registers one action with no declared parameters. The action applies when the preceding
' element produced a pivot field. Depending on accessor.isSettingValue, it either writes a string
' to the field or reads the text back as a string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubtotalNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_subtotalname As New action_pivotfield_subtotalname(Nothing)
        _actions.Add(action_pivotfield_subtotalname)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SubtotalName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subtotalname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subtotalname"
        End Get
    End Property

    Public Class action_pivotfield_subtotalname
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' The action is accepted only when the previous result carries the pivot field type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned text is taken from the value's StrVal and passed through
                ' UndoubleQuotes before the late-bound assignment.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim target As Object = accessor.prev.result.Obj
                target.SubtotalName = value
                ' Returning the pivot field's own result after setting lets further elements
                ' continue on that field.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target As Object = accessor.prev.result.Obj
                Dim result As Object = target.SubtotalName
                ' CStr converts whatever the late-bound getter returns; a value that cannot become
                ' a string raises InvalidCastException.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
