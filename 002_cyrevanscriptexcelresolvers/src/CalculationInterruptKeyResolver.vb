' Lets scripts read or assign the CalculationInterruptKey setting of an Excel application. The MEF
' Export makes the resolver discoverable as an IElementResolver, and InitializeMetadata registers
' one nested action. That action's CanHandle accepts only a previous result typed as an Excel
' application. Its Execute branches on whether the accessor is setting a value: a read is wrapped
' in the interrupt-key result type, while a write passes the subject through unchanged.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CalculationInterruptKeyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_calculationinterruptkey As New action_application_calculationinterruptkey(Nothing)
        _actions.Add(a_application_calculationinterruptkey)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculationInterruptKey"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCalculationInterruptKeyType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculationinterruptkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculationinterruptkey"
        End Get
    End Property
    Public Class action_application_calculationinterruptkey
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            ' The subject and result type ids given here match SubjectTypeIds and ResultTypeIds on
            ' the outer class.
            MyBase.New("application", attributes, ExcelApplicationType.Id , ExcelXlCalculationInterruptKeyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value comes from AnyVal and has its surrounding double quotes removed
                ' before assignment, so a quoted script literal is assigned as its bare text.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.CalculationInterruptKey = value
                ' After an assignment the result is the application itself, so any access chained
                ' after it still sees an application subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim ret = obj.CalculationInterruptKey
                ' The raw property value is wrapped so that later steps see it under the
                ' interrupt-key type id.
                accessor.result = ExcelXlCalculationInterruptKeyType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End class
