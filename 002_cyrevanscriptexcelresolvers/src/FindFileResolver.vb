' Resolves the FindFile member on an Excel application value and returns a Boolean result. The
' single action is registered with no parameters. CanHandle accepts the step when the preceding
' element is an application, and Execute calls FindFile on it and wraps what it returns.
Imports cyrevan.script.common
Imports cyrevan.script

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class FindFileResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so the action is declared as taking no arguments.
        Dim a1 As New action_application_findfile(Nothing)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FindFile"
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
            Return "excel.findfile"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "findfile"
        End Get
    End Property

    Public Class action_application_findfile
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Arguments on the accessor are not read, so FindFile is called with none whatever the
            ' script passes.
            Dim app = accessor.prev.result.Obj
            Dim ret = app.FindFile()
            ' The return is wrapped as a Boolean result and the step is marked resolved, so the
            ' accessor carries the value back to the chain.
            accessor.result = BooleanType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
