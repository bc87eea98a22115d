' Exposes the application's PivotTableSelection member as a boolean element that scripts can read
' or assign. One nested action is registered. It accepts a previous result carrying the
' application type id, and Execute chooses between writing and reading on accessor.isSettingValue.
' A read wraps the member's value as a boolean result, while a write leaves the application as the
' accessor's result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class PivotTableSelectionResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotTableSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pivottableselection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivottableselection"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_pivottableselection(Nothing))
    End Sub

    Public Class action_application_pivottableselection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelApplicationType.Id
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is first turned into text with CStr, so True becomes the string
                ' "True". That string then goes through UndoubleQuotes and is assigned to the
                ' member as a string.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj = accessor.prev.result.Obj
                obj.PivotTableSelection = value
                ' Returning the application rather than the assigned boolean keeps the accessor
                ' pointing at the subject after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim prop = obj.PivotTableSelection()
                ' Unlike the write path, the read path passes the member's value straight to
                ' BooleanType.Result with no conversion.
                accessor.result = BooleanType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
