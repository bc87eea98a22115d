' Reads or writes the EvaluateToError setting of an Excel error-checking options object, through
' one action exported as an IElementResolver. The action accepts only when the previous step's
' result has the error-checking options type id. Execute then branches on whether the accessor is
' setting a value. A read wraps the property as a boolean result. A write stores the new value and
' passes the options result through unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class EvaluateToErrorResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' There is only one subject type, so one action with no declared parameters covers it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_errorcheckingoptions_evaluatetoerror = New action_errorcheckingoptions_evaluatetoerror(Nothing)

        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EvaluateToError"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.evaluatetoerror"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "evaluatetoerror"
        End Get
    End Property

    Public Class action_errorcheckingoptions_evaluatetoerror
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the accessor's boolean value is converted with CStr to the text True
            ' or False. That text goes through UndoubleQuotes before it is stored on the options
            ' object.
            If accessor.isSettingValue Then
                Dim newValue = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim excelObj = accessor.prev.result.Obj
                excelObj.EvaluateToError = newValue
                ' After a write, the resolved value is the options object itself, not a boolean,
                ' so it keeps the subject's type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim excelObj = accessor.prev.result.Obj
                Dim result = excelObj.EvaluateToError
                ' A read wraps the current property value with BooleanType, which matches
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class

End Class
