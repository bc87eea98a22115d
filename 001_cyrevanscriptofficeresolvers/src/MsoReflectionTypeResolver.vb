' Turns the name MsoReflectionType, used without arguments on an Office subject, into a result
' that carries only the OfficeMsoReflectionTypeType id. MEF discovers the class through its
' IElementResolver export. InitializeMetadata registers one action, whose CanHandle decides
' whether Execute runs. The tagged result is the subject type that msoReflectionTypeMixedResolver
' and msoReflectionTypeNoneResolver accept, so their member names chain off this one.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoReflectionTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with no attributes, whereas the member constant resolvers pass
        ' ResolverActionAttributes.noparam.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoReflectionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoReflectionTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoreflectiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoreflectiontype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These two ids match SubjectTypeIds and ResultTypeIds above, so change them together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoReflectionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is set here; only the type id matters for the next lookup.
            Dim result As New cyrevan.script.common.Result
            result.TypeId = OfficeMsoReflectionTypeType.Id
            accessor.result = result
            ' Because the accessor is marked resolved and the same result is returned, callers can
            ' read it from either place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
