' Exposes the name MsoPictureColorType to scripts, taking an Office value as its subject and
' producing a bare value of OfficeMsoPictureColorTypeType. The Export attribute lets MEF
' composition find the class as an IElementResolver. InitializeMetadata registers its one action,
' and that action's CanHandle and Execute do the work. The result carries only a type id, which is
' the subject type of the constant resolvers in Resolver.MsoPictureColorType.vb.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoPictureColorTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, while the constant resolvers built on
        ' this value register theirs with GeneralPurpose.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoPictureColorType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPictureColorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopicturecolortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msopicturecolortype"
        End Get
    End Property

    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPictureColorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an access without parameters matches, so any access that passes arguments is
            ' refused by this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is set on the Result, so only its TypeId identifies what it is for later
            ' member lookups.
            Dim res As New Result()
            res.TypeId = OfficeMsoPictureColorTypeType.Id
            ' Storing the result on the accessor and setting resolved marks the access as
            ' finished, and the same object is also returned to the caller.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
