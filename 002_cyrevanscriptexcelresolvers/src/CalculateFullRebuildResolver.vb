' Runs a full rebuild calculation on the application from script. The single registered action
' matches only when the previous result carries the application type id. It invokes
' CalculateFullRebuild on that object and resolves to an empty result, so the expression yields
' nothing for further chaining. There is no assignment branch; Execute performs the call every
' time it runs.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculateFullRebuildResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_application_calculatefullrebuild = New action_application_calculatefullrebuild(Nothing)
        _actions.Add(action_application_calculatefullrebuild)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculateFullRebuild"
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
            Return "excel.calculatefullrebuild"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculatefullrebuild"
        End Get
    End Property
    Public Class action_application_calculatefullrebuild
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The declared result type is EmptyType, matching the resolver's ResultTypeIds and the
            ' value Execute produces.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub



        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            [object].CalculateFullRebuild()

            ' An empty result is produced regardless of what the call did; an exception from
            ' CalculateFullRebuild leaves Execute before accessor.resolved is set.
            accessor.result = EmptyType.Result()

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
