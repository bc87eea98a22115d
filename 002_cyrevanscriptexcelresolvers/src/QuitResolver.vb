' Lets a script tell an Excel application object to quit, as one step in an element chain. The
' exported resolver registers a single action whose subject is an Excel application and whose
' declared result is the empty type. CanHandle admits only an application result from the previous
' step. Execute calls Quit on that object and then stores an empty result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class QuitResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_quit As New action_application_quit(ResolverActionAttributes.None)

        _actions.Add(action_application_quit)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Quit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The empty type is declared as the result because this step is run for its effect and
            ' yields no value to chain on.
            Return EmptyType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.quit"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "quit"
        End Get
    End Property

#End Region

#Region "Quit action"
    Public Class action_application_quit
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check is made only against the previous result's type id; the action has no
            ' parameters to validate.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' The call is made for its side effect, and any return value is ignored. If it throws,
            ' the accessor stays unresolved because the steps below never run.
            obj.Quit()

            ' An empty result replaces the application object, so any step after this one sees an
            ' empty-type result rather than the application.
            accessor.result = EmptyType.Result()

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
