' Resolves msoEncodingArabicAutoDetect, used with no parameters on an OfficeMsoEncodingType
' subject, to the fixed integer 51256. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. That action's Execute puts the result on the accessor and flags the accessor
' resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingArabicAutoDetect Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingArabicAutoDetectResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingArabicAutoDetect"

    Private Const _Id As String = "office.msoencoding.msoencodingarabicautodetect"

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
            ' The ids given to the base constructor must match SubjectTypeIds and ResultTypeIds,
            ' or the action and its resolver report different subject or result types.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With one or more parameters the accessor is declined, so only the plain name is
            ' matched.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call gives 51256 whatever the scope or context. The Result is assigned to the
            ' accessor, the accessor is marked resolved, and the same object is returned to the
            ' caller.
            Dim r As Result = IntegerType.Result(51256)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
