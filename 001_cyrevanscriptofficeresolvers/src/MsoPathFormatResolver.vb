' Exposes MsoPathFormat through MEF as an IElementResolver. On an OfficeType subject it yields a
' result typed OfficeMsoPathFormatType, which is the subject type of the msoPathType* constant
' resolvers. InitializeMetadata registers one action. That action accepts only parameterless
' access and fills the accessor with a Result that carries just that type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class MsoPathFormatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action, and its flags are None. The msoPathType* constants use
        ' IsProperty instead.
        Dim a1 As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a1)
    End Sub

#Region "IElementResolver"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoPathFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPathFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

#End Region

#Region "IResolvable"

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopathformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msopathformat"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids must stay equal to SubjectTypeIds and ResultTypeIds of the enclosing
            ' resolver.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPathFormatType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' An accessor with one or more parameters gets False, and this resolver offers no
            ' other action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim res As New Result
            ' No value is stored, only the type id. This lets later member access find the
            ' msoPathType* resolvers that expect this subject type.
            res.TypeId = OfficeMsoPathFormatType.Id

            ' The accessor is marked resolved and is given the result, and that same result is
            ' returned.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class


End Class
