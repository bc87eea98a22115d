' Resolves msoEncodingArabic, used with no parameters on an OfficeMsoEncodingType subject, to the
' fixed integer 1256. The Export attribute makes the class discoverable by MEF as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. When that action runs, it sets the accessor's result and resolved flag.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingArabic Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingArabicResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingArabic"

    Private Const _Id As String = "office.msoencoding.msoencodingarabic"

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
            ' Subject and result ids mirror SubjectTypeIds and ResultTypeIds above; a change to
            ' one side must be made on the other too.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' CanHandle is True only for an accessor without parameters; passing anything yields
            ' False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result is always 1256, independent of scope and context. It is stored on the
            ' accessor, which is then marked resolved, and the stored object is returned.
            Dim r As Result = IntegerType.Result(1256)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
