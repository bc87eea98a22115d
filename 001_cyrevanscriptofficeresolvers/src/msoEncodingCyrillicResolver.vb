' Resolves msoEncodingCyrillic, used with no parameters on an OfficeMsoEncodingType subject, to
' the fixed integer 1251. The Export attribute lets MEF discover the class as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list.
' Running that action assigns the result to the accessor and marks the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingCyrillic Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingCyrillicResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingCyrillic"

    Private Const _Id As String = "office.msoencoding.msoencodingcyrillic"

#Region "ctors"
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_noparam

        a = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return _Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "Local class action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed to the base constructor repeat SubjectTypeIds and ResultTypeIds; both
            ' places must change together to stay consistent.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor with one or more parameters is refused; only the parameterless call is
            ' handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call yields 1251, regardless of scope or context. The Result is written to the
            ' accessor, the resolved flag is set, and the same object is returned.
            Dim r As Result = IntegerType.Result(1251)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
