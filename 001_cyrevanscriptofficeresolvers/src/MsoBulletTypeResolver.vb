' Exports an MsoBulletType resolver through MEF under IElementResolver. It resolves a subject of
' the Office type to an empty Result tagged with OfficeMsoBulletTypeType.Id. InitializeMetadata
' registers one action_noparam, which only accepts parameterless accessors. Its Execute writes the
' typed Result to the accessor and marks the accessor resolved. Five constant resolvers use this
' type id as their subject: msoBulletMixed, msoBulletNone, msoBulletNumbered, msoBulletPicture and
' msoBulletUnnumbered.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBulletTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' None is used for this type resolver; each of the five bullet constant resolvers passes
        ' EnumConstant.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBulletType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBulletTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobullettype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msobullettype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids are given as subject first, then result, matching SubjectTypeIds and
            ' ResultTypeIds. Keep these in step with those properties.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBulletTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is assigned, so no value travels with this Result. Callers can take it
            ' from the return value or from accessor.result.
            Dim res As New Result()
            res.TypeId = OfficeMsoBulletTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
