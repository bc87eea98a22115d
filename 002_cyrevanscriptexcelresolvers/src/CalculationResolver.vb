' Resolves the Calculation member for two subjects, an Excel application and a pivot field, by
' registering one nested action per subject type. Both actions share the same get/set shape. An
' assignment strips quotes from the script value, writes the property and returns the subject. A
' read wraps the property value in a result type specific to that subject. SubjectTypeIds and
' ResultTypeIds list both pairs as comma-joined strings, in the same order in which
' InitializeMetadata registers the actions.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CalculationResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_calculation As New action_application_calculation(Nothing)
        _actions.Add(a_application_calculation)
        ' This second action is what lets the same member name apply to pivot fields. Its subject
        ' and result ids also appear second in the comma-joined lists below.
        Dim a_pivotfield_calculation As New action_pivotfield_calculation(Nothing)
        _actions.Add(a_pivotfield_calculation)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Calculation"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joined with a comma: the application id first, then the pivot field id, matching the
            ' registration order above.
            Return ExcelApplicationType.Id + "," + ExcelPivotFieldType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result ids are listed in the same order as the subjects, so the first result id
            ' belongs to the application action and the second to the pivot field action.
            Return ExcelXlCalculationType.Id + "," + ExcelXlPivotFieldCalculationType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculation"
        End Get
    End Property
    Public Class action_application_calculation
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id , ExcelXlCalculationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is always passed as a string after its quotes are removed,
                ' whatever the script literal looked like.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.Calculation = value
                ' Returning the subject instead of the new value keeps the chain positioned on the
                ' application after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.Calculation
                ' A read on an application is tagged with the application calculation type.
                accessor.result = ExcelXlCalculationType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_pivotfield_calculation
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            ' This action differs from the application one only in its label, its subject id and
            ' its result type.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id , ExcelXlPivotFieldCalculationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                ' Quote stripping and returning the subject work here exactly as in the
                ' application action.
                obj.Calculation = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.Calculation
                ' A pivot field read is wrapped with the pivot-field calculation type, not the
                ' application one, so the two reads carry different result type ids.
                accessor.result = ExcelXlPivotFieldCalculationType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End class
