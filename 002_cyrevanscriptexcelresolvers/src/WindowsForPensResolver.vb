' Exposes the application's WindowsForPens flag to scripts as a boolean. The resolver is exported
' through MEF as an IElementResolver and registers one read-only action in InitializeMetadata.
' That action accepts only an Excel application as the previous chain result, reads the flag from
' its object and returns it wrapped as a BooleanType result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WindowsForPensResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_application_windowsforpens([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WindowsForPens"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only the application type is listed, matching the single action registered above.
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
            Return "excel.windowsforpens"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "windowsforpens"
        End Get
    End Property

    Public Class action_application_windowsforpens
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A previous result of any other type, for example a window, makes this action return
            ' False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.WindowsForPens

            ' Execute has no write branch, so the value is only read and wrapped; the subject
            ' object is not changed.
            accessor.result = BooleanType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
