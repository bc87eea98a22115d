' Reads PermissionFromPolicy from an Office Permission object supplied by the previous script
' element and returns it as a script Boolean. The exported resolver registers one read-only
' action. Its CanHandle accepts only a result carrying the Permission type id. Its Execute reads
' the member late-bound and wraps the value in a BooleanType result, marking the element resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PermissionFromPolicyResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_permission_permissionfrompolicy As New action_permission_permissionfrompolicy( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_permission_permissionfrompolicy)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PermissionFromPolicy"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared Boolean output matches the BooleanType.Result that Execute builds, so
            ' later elements see a Boolean.
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.permissionfrompolicy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "permissionfrompolicy"
        End Get
    End Property

    Public Class action_permission_permissionfrompolicy
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching is by the previous result's type id alone.
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' Late-bound read; ret stays an Object and is passed on with no explicit conversion,
            ' unlike the string resolvers here that apply CStr.
            Dim ret = sm.PermissionFromPolicy()

            ' The Boolean wrapper replaces the Permission as the element's result, so the chain
            ' continues on the value rather than the object.
            accessor.result = cyrevan.script.common.BooleanType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
