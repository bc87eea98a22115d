' Gives scripts read access to the application's MultiThreadedCalculation object. The MEF-exported
' resolver registers one action. Its CanHandle admits a step only when the previous step produced
' an ExcelApplicationType value. Execute reads the property from that object and wraps it as
' ExcelMultiThreadedCalculationType, so the path can go on resolving members of the returned
' object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MultiThreadedCalculationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_multithreadedcalculation(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MultiThreadedCalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is an object type rather than a scalar, which lets other resolvers whose
            ' subject is this type take it as their input.
            Return ExcelMultiThreadedCalculationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.multithreadedcalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "multithreadedcalculation"
        End Get
    End Property

    Public Class action_application_multithreadedcalculation
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelMultiThreadedCalculationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch, so every call reads the property and none writes it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim l = accessor.prev.result.Obj
            Dim rt = l.MultiThreadedCalculation

            ' The raw property value is wrapped so that its type id, not its runtime class, drives
            ' which action handles the next step.
            accessor.result = ExcelMultiThreadedCalculationType.Result(rt)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
