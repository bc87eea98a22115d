' Reads PolicyDescription from an Office Permission object supplied by the previous script element
' and returns it as a script string. The exported resolver registers one read-only action. Its
' CanHandle accepts only a result carrying the Permission type id. Its Execute reads the member
' late-bound, converts it with CStr and wraps it as a StringType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PolicyDescriptionResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_permission_policydescription As New action_permission_policydescription( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_permission_policydescription)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PolicyDescription"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three resolvers in this document take a Permission subject; this one differs from
            ' the others by its Name and by the member Execute reads.
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' String is the declared result, the same type Execute wraps.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.policydescription"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "policydescription"
        End Get
    End Property

    Public Class action_permission_policydescription
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, cyrevan.script.common.StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance is decided by the prior result's type id alone.
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' Late-bound read on the Object; there is no setter branch, so scripts can only read
            ' this member through this resolver.
            Dim ret = sm.PolicyDescription()

            ' CStr converts the Object to a String before it is wrapped and stored as the resolved
            ' result.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(ret))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
