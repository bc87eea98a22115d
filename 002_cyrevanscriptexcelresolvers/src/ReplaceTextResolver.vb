' Exposes a MEF-exported resolver named "ReplaceText" for Excel AutoCorrect objects, with a single
' action that reads or writes the ReplaceText property of the previous element's result. In a set
' operation the action assigns the new value and passes the same AutoCorrect result along.
' Otherwise it returns the property's current value wrapped as a boolean.
Imports System.ComponentModel.Composition

Imports UIAXL = Microsoft.Office.Interop.Excel

Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils

<Export(GetType(IElementResolver))>
Public Class ReplaceTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' -------- AutoCorrect ReplaceText  Action ------------
        Dim action_replacetext As New action_autocorrect_replacetext(ResolverActionAttributes.None)
        _actions.Add(action_replacetext)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ReplaceText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.replacetext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "replacetext"
        End Get
    End Property

    Public Class action_autocorrect_replacetext
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            ' isSettingValue picks assignment over reading the property.
            If accessor.isSettingValue Then
                ' The boolean value passes through UndoubleQuotes before it is assigned to the
                ' property.
                Dim obj = UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.ReplaceText = obj
                ' The previous AutoCorrect result is passed through unchanged rather than a
                ' boolean, so further elements in the chain still act on the same AutoCorrect
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                ' On a read, the current property value becomes a boolean-typed result.
                Dim obj = accessor.prev.result.Obj.ReplaceText
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True

            End If


            Return accessor.result

        End Function

    End Class

End Class
