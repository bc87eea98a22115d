' Exposes the application's CanPlaySounds value to scripts as a read-only boolean element. The
' class is exported through MEF as an IElementResolver, and InitializeMetadata adds one nested
' action with no parameters. CanHandle lets the action run only when the preceding element
' resolved to the application. Execute then reads CanPlaySounds from that object and wraps it with
' BooleanType.Result as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CanPlaySoundsResolver
    Inherits AbstractExcelResolver

    Public Class action_application_canplaysounds
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is registered under the name "application", with the application type as
            ' its subject and boolean as its result.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous result.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sub_obj = accessor.prev.result.Obj

            ' The value is read from the object that the previous element resolved; no argument is
            ' parsed.
            Dim value = sub_obj.CanPlaySounds
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with Nothing for its attributes and is given no parameters.
        Dim action_application_canplaysounds = New action_application_canplaysounds(Nothing)
        _actions.Add(action_application_canplaysounds)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanPlaySounds"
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
            Return "excel.canplaysounds"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so instances and the class report "excel.canplaysounds".
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "canplaysounds"
        End Get
    End Property

End Class
