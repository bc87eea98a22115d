' Reads the Email of a shared workspace member and returns it to scripts as a string. The class is
' exported through MEF as an IElementResolver. Its metadata pairs the shared workspace member
' subject type with the string result type, and InitializeMetadata registers the one nested
' action. CanHandle lets the action run only after a step that produced a shared workspace member.
' Execute reads Email late-bound, wraps it and marks the shared accessor resolved. Because no
' branch checks isSettingValue, the property can only be read.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class EmailResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.email"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EmailResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "email"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The single action is keyed "sharedworkspacemember", matching SubjectTypeIds.
        Dim actionsharedworkspacemember As New action_sharedworkspacemember_email(0)
        Me._actions.Add(actionsharedworkspacemember)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Email"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSharedWorkspaceMemberType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Class action_sharedworkspacemember_email
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Uses only the type id of the previous step's result, so accessor.prev.result must be
            ' set.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMemberType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' This member is found at run time. An object that lacks Email throws here.
            Dim result As Object = targetObj.Email
            ' A Nothing value stays Nothing through CType and is passed as such to
            ' StringType.Result.
            accessor.result = StringType.Result(CType(result, String))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
