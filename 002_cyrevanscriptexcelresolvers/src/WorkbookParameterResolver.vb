' Reads or sets the WorkbookParameter flag of an Excel name from a script, typed as a boolean. One
' action is registered, and it accepts only a previous chain result typed as an Excel name.
' Execute either assigns the script's value and keeps the name as the result, or reads the flag
' and wraps it as a BooleanType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WorkbookParameterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_name_workbookparameter([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WorkbookParameter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only the Excel name type is a subject, matching the single action's CanHandle.
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.workbookparameter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "workbookparameter"
        End Get
    End Property

    Public Class action_name_workbookparameter
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("name", attributes, ExcelNameType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the text-valued resolvers, this one takes the value from BooleanVal; it
                ' still passes it through ScriptUtils.UndoubleQuotes and holds it as a String
                ' before the assignment.
                Dim value_str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject_obj = accessor.prev.result.Obj
                subject_obj.WorkbookParameter = value_str
                ' After the write, the name object, not the new flag, remains the chain's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject_obj = accessor.prev.result.Obj
                Dim result_obj = subject_obj.WorkbookParameter

                ' Read values are wrapped as BooleanType, the id declared in ResultTypeIds.
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
