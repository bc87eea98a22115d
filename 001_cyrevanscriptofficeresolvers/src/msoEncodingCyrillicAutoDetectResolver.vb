' Resolves msoEncodingCyrillicAutoDetect, used with no parameters on an OfficeMsoEncodingType
' subject, to the fixed integer 51251. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. That action's Execute writes its result onto the accessor and sets the accessor's
' resolved flag.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingCyrillicAutoDetect Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingCyrillicAutoDetectResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingCyrillicAutoDetect"

    Private Const _Id As String = "office.msoencoding.msoencodingcyrillicautodetect"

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
            ' The subject and result ids given here must equal what SubjectTypeIds and
            ' ResultTypeIds report, or the action and the resolver advertise different types.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' CanHandle accepts only the zero-parameter form; with any parameter it returns False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result is 51251 on every call, independent of scope and context. It is stored on
            ' the accessor, the accessor is marked resolved, and the stored Result is returned.
            Dim r As Result = IntegerType.Result(51251)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
