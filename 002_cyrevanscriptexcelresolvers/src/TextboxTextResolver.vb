''' <summary>
''' Lets scripts read or assign the TextboxText of an Excel smart-tag action as a string element.
''' InitializeMetadata registers one action, which accepts only a previous result typed as a
''' smart-tag action. Its Execute either stores a string on that result's object and returns the
''' subject unchanged, or reads the text and returns it as a string result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextboxTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Created with 0 as its attributes and kept in the inherited _actions list.
        Dim a1 = New action_smarttagaction_textboxtext(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextboxText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textboxtext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textboxtext"
        End Get
    End Property

    Class action_smarttagaction_textboxtext
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The test compares the previous result's type id with the smart-tag action id only;
            ' for example, a string result yields False.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through StrVal and passed through UndoubleQuotes before
                ' assignment.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextboxText = val_2
                ' After a set the smart-tag action result is passed on, not the text that was
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextboxText
                ' A read wraps the text as a string result, matching ResultTypeIds.
                accessor.result = cyrevan.script.common.StringType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
