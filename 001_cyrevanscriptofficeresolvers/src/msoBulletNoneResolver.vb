' Exports msoBulletNone to MEF as a constant under the MsoBulletType type, resolving to an
' integer. InitializeMetadata adds one action_noparam created with EnumConstant. Its CanHandle
' returns True only for an accessor with no parameters. Execute builds a fixed integer via
' IntegerType.Result and assigns it to accessor.result. It then sets accessor.resolved and returns
' that same Result. The Id is office.msobullettype followed by the lowercased constant name.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBulletNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This constant passes EnumConstant, while the MsoBulletType resolver passes None.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBulletNone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the bullet type, shared with msoBulletMixed, msoBulletNumbered,
            ' msoBulletPicture and msoBulletUnnumbered.
            Return OfficeMsoBulletTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobullettype.msobulletnone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids must match SubjectTypeIds and ResultTypeIds; change them in both places.
            MyBase.New("noparam", attributes, OfficeMsoBulletTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The fixed value is 0. Resolver, scope and context are not read, so the outcome never
            ' varies between calls.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
