' Resolves msoEncodingArabicASMO, used with no parameters on an OfficeMsoEncodingType subject, to
' the fixed integer 708. The Export attribute lets MEF discover the class as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list.
' Executing that action stores the result on the accessor and marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingArabicASMO Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingArabicASMOResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingArabicASMO"

    Private Const _Id As String = "office.msoencoding.msoencodingarabicasmo"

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
            ' The subject OfficeMsoEncodingType and result IntegerType passed here mirror
            ' SubjectTypeIds and ResultTypeIds; edit them together.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an accessor with zero parameters is handled; any parameter makes CanHandle
            ' return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 708 is returned on every call, with scope and context unused. The Result
            ' is written to the accessor, resolved is set, and that same Result is returned.
            Dim r As Result = IntegerType.Result(708)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
