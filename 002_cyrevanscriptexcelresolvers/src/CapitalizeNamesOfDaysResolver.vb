' Exposes AutoCorrect's CapitalizeNamesOfDays setting as a boolean element that scripts can both
' read and assign. The class is exported through MEF as an IElementResolver, and
' InitializeMetadata adds its one nested action to _actions. CanHandle accepts the element only
' after an autocorrect result. Execute branches on accessor.isSettingValue. An assignment writes
' the incoming boolean to the property and passes the autocorrect object on as the result. A read
' wraps the current value as a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CapitalizeNamesOfDaysResolver
    Inherits AbstractExcelResolver

    Public Class action_autocorrect_capitalizenamesofdays
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the preceding element's result.
            If (accessor.prev.result.TypeId = ExcelAutoCorrectType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The assignment path is taken when the accessor carries a value to write.
            If accessor.isSettingValue Then
                ' CStr turns the boolean into text, so True becomes "True". UndoubleQuotes is
                ' applied to that text, and the resulting string is what gets assigned.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sub_obj = accessor.prev.result.Obj

                sub_obj.CapitalizeNamesOfDays = value
                ' After an assignment the result stays the autocorrect object from the previous
                ' element rather than a boolean, so the type of the result depends on the branch
                ' taken.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sub_obj = accessor.prev.result.Obj

                ' On the read path the current value is wrapped with BooleanType.Result, as in the
                ' other flag resolvers.
                Dim value = sub_obj.CapitalizeNamesOfDays
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One action is created, with Nothing for its attributes and no parameters; reading and
        ' assigning share this single action.
        Dim action_autocorrect_capitalizenamesofdays = New action_autocorrect_capitalizenamesofdays(Nothing)
        _actions.Add(action_autocorrect_capitalizenamesofdays)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CapitalizeNamesOfDays"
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
            Return "excel.capitalizenamesofdays"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so instances and the class report
            ' "excel.capitalizenamesofdays".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "capitalizenamesofdays"
        End Get
    End Property
End Class
