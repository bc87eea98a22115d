' Exposes the InputMessage property of an Excel validation value to scripts, for both reading and
' assignment. InputMessageResolver declares the element's name, type ids and image key and
' registers one action. That action accepts an element only after a validation result, then either
' writes a new message or reads the current one.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class InputMessageResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_validation_inputmessage( _
            ResolverActionAttributes.Functional)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "InputMessage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.inputmessage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "inputmessage"
        End Get
    End Property

    Public Class action_validation_inputmessage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle( _
            ByVal resolver As IElementResolver, ByVal scope As Scope, _
            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a preceding Excel validation result is accepted; both branches of Execute use
            ' prev.result.Obj as that validation.
            Return accessor.prev.result.TypeId = ExcelValidationType.Id
        End Function

        Public Overrides Function Execute( _
            ByVal resolver As IElementResolver, ByVal scope As Scope, _
            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' On assignment, the string form of the assigned value goes through UndoubleQuotes
            ' before it is written to InputMessage.
            If accessor.isSettingValue Then
                Dim val = UndoubleQuotes(accessor.value.StrVal)
                Dim validation = accessor.prev.result.Obj
                validation.InputMessage = val
                ' After a set, the result stays the previous validation result rather than
                ' becoming a string, so the element still evaluates to the validation object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim validation = accessor.prev.result.Obj
                Dim val = validation.InputMessage
                ' On read, the property value is converted with CStr and wrapped as a string
                ' result, matching ResultTypeIds.
                accessor.result = StringType.Result(CStr(val))
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
