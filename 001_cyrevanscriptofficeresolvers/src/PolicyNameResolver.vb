' Reads PolicyName from an Office Permission object reached by the previous script element and
' returns it as a script string. The exported resolver registers a single action. Its CanHandle
' checks that the prior result carries the Permission type id. Its Execute performs a late-bound
' read, converts with CStr and wraps the text in a StringType result that later elements receive.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PolicyNameResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_permission_policyname As New action_permission_policyname( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_permission_policyname)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PolicyName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the Permission subject with the PolicyDescription and PermissionFromPolicy
            ' resolvers; only the Name and the member read set it apart.
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared String output agrees with the StringType.Result built in Execute.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.policyname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "policyname"
        End Get
    End Property

    Public Class action_permission_policyname
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, cyrevan.script.common.StringType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared.
            If accessor.prev.result.TypeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj
            ' Bound at run time on the Object; this action has only a read path, with no handling
            ' for assignment.
            Dim ret = sm.PolicyName()

            ' The value is turned into a String with CStr, wrapped, and the element is flagged
            ' resolved before the result is returned.
            accessor.result = cyrevan.script.common.StringType.Result(CStr(ret))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
