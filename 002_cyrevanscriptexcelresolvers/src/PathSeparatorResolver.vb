' Gives scripts read access to the PathSeparator value of the Excel application object, returned
' as a string. A single action is registered. Its CanHandle accepts only a previous result whose
' type id is the application type, and its Execute reads PathSeparator from that result's Obj and
' wraps it with StringType.Result.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PathSeparatorResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PathSeparator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.pathseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pathseparator"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' There is only one subject kind, so one action suffices. Its constructor receives the
        ' same application and string type ids that SubjectTypeIds and ResultTypeIds report.
        Dim action = New action_application_pathseparator(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Class action_application_pathseparator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no write branch: isSettingValue is never consulted, so Execute always
            ' reads.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.PathSeparator
            accessor.result = StringType.Result(result)
            ' Setting resolved marks the accessor as handled; the same wrapped value is kept on
            ' accessor.result and returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
