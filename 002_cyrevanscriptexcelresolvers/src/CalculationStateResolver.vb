' Gives scripts read access to the CalculationState of an Excel application. The resolver is found
' through MEF as an IElementResolver and registers one nested action. That action accepts only a
' previous result with the application type id and wraps the property value in the
' calculation-state result type.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CalculationStateResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_calculationstate As New action_application_calculationstate(Nothing)
        _actions.Add(a_application_calculationstate)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculationState"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single result id, since the one action returns only the calculation-state type.
            Return ExcelXlCalculationStateType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculationstate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculationstate"
        End Get
    End Property
    Public Class action_application_calculationstate
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id , ExcelXlCalculationStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A previous result with any other type id is declined, which leaves the access for
            ' other resolvers or actions to handle.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute does not check isSettingValue, so every call it handles reads the property.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim ret = obj.CalculationState
            ' Wrapping the raw value gives later chain steps the calculation-state type id.
            accessor.result = ExcelXlCalculationStateType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End class
