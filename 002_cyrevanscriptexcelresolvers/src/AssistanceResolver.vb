' Lets a script move from an Excel application to its Assistance object, typed with the Office
' assistance type rather than an Excel one. One parameterless action is registered. CanHandle
' accepts it only after an element that resolved to an Excel application. Execute reads Assistance
' through late binding and wraps it with OfficeIAssistanceType.Result. Because the result carries
' that Office type id, any following step whose CanHandle compares against that id can pick it up.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported under IElementResolver for discovery. The result is typed with
''' OfficeIAssistanceType from cyrevan.script.office, which is why that namespace is imported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AssistanceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_application_assistance(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Assistance"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The advertised result type matches the type Execute uses to wrap the Assistance
            ' object, so the metadata and the runtime result agree.
            Return OfficeIAssistanceType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.assistance"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "assistance"
        End Get
    End Property



    Public Class action_application_assistance
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeIAssistanceType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim application As Object = accessor.prev.result.Obj
            ' application is declared Object, so Assistance is looked up at run time on whatever
            ' object the previous step resolved.
            Dim assistance = application.Assistance
            accessor.result = OfficeIAssistanceType.Result(assistance)
            ' Marking the accessor resolved records that this action produced the step's result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
