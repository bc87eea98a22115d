' Resolves msoEncodingAutoDetect, used with no parameters on an OfficeMsoEncodingType subject, to
' the fixed integer 50001. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. The action's Execute records its result on the accessor and sets the resolved
' flag.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingAutoDetect Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingAutoDetectResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingAutoDetect"

    Private Const _Id As String = "office.msoencoding.msoencodingautodetect"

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
            ' The type ids passed here repeat SubjectTypeIds and ResultTypeIds; if only one is
            ' changed, the action and the resolver no longer name the same types.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor carrying any parameter gets False; only the parameterless use is
            ' handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call produces 50001, regardless of scope and context. That Result is saved on
            ' the accessor, the accessor is flagged resolved, and the same Result is returned.
            Dim r As Result = IntegerType.Result(50001)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
