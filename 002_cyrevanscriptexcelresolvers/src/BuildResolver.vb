' Exposes the Build property of the Excel application object to scripts as an integer.
' InitializeMetadata registers one action, and it applies only when the previous element in the
' chain is the application. Execute reads the value by late binding and wraps it as an integer
' result. There is no write branch, so every access is a read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class BuildResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single application action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_application_build As New action_application_build(Nothing)
        _actions.Add(_action_application_build)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Build"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as integer, matching the wrapper used in Execute.
            Return IntegerType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.build"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "build"
        End Get
    End Property


    ''' <summary>
    ''' Handles Build when the previous element is the application object.
    ''' </summary>
    Public Class action_application_build
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id(), IntegerType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An exact match on the application type id is required; anything else is rejected.
            If (accessor.prev.result.TypeId() = ExcelApplicationType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            ' Read through late binding, resolved against the COM object at run time.
            Dim v2 As Object = v1.Build()
            ' Wrapping the value as an integer result makes it the new current element in the
            ' chain.
            accessor.result = IntegerType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
