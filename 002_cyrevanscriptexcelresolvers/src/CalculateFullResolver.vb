' Triggers a full recalculation of the application from script. InitializeMetadata registers one
' action, whose CanHandle accepts a step only when the previous result has the application type
' id. Its Execute calls CalculateFull on that object and returns an empty result. Nothing is read
' back, so the expression is used only for its effect.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculateFullResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The variable differs in case from the class name; Visual Basic identifiers are
        ' case-insensitive, so both spellings name the same type.
        Dim action_application_calculateFull = New action_application_calculatefull(Nothing)
        _actions.Add(action_application_calculateFull)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculateFull"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculatefull"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculatefull"
        End Get
    End Property
    Public Class action_application_calculatefull
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub



        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' If CalculateFull throws, the exception leaves Execute before resolved is set, so the
        ''' step is not marked as resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            [object].CalculateFull()

            accessor.result = EmptyType.Result()

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
