' Exposes the Excel application's MouseAvailable flag to scripts as a read-only Boolean element.
' The resolver describes itself through its name, its subject type and its result type.
' InitializeMetadata registers a single action that performs the read. When that action's
' CanHandle sees an Excel application as the previous element's result, Execute reads the flag and
' stores it on the accessor as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MouseAvailableResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MouseAvailable"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mouseavailable"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mouseavailable"
        End Get
    End Property

    ''' <summary>
    ''' Registers the only action of this resolver in _actions. No parameters are attached because
    ''' the flag is read without arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'application.MouseAvailable
        Dim action_application_mouseavailable As New action_application_mouseavailable(0)
        _actions.Add(action_application_mouseavailable)
    End Sub

    Public Class action_application_mouseavailable
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching uses the exact type id of the preceding element's result, so any other
            ' subject makes this action decline. Reading accessor.prev.result also requires a
            ' preceding element to be present.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            'application.MouseAvailable
            Dim application = accessor.prev.result.Obj
            Dim ret = application.MouseAvailable

            ' The raw flag is wrapped by BooleanType.Result so the next element sees a
            ' Boolean-typed result, and resolved marks the element as handled.
            accessor.result = BooleanType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
