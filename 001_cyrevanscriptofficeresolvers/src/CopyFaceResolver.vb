' Lets a script invoke CopyFace on a command bar button as a step that yields no value. The class
' is exported through MEF as an IElementResolver. InitializeMetadata registers one nested action.
' That action's CanHandle checks that the previous step produced a command bar button, and its
' Execute calls the method and sets an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CopyFaceResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_copyface As New action_commandbarbutton_copyface(0)
        _actions.Add(action_commandbarbutton_copyface)

    End Sub

    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "CopyFace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property


    ''' <summary>
    ''' The result type is EmptyType because this step calls a method rather than reading a member,
    ''' so there is nothing to return.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.copyface"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "copyface"
        End Get
    End Property

    Public Class action_commandbarbutton_copyface
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous step's result is a command bar button; all other
            ' types are declined.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The method is called on the button for its effect alone. The accessor's result then
            ' becomes EmptyType.Result(), which drops the button from the chain, and the accessor
            ' is marked resolved.
            Dim subj = accessor.prev.result.Obj
            subj.CopyFace()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
