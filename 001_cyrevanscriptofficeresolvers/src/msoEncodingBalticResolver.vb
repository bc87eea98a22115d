' Resolves msoEncodingBaltic, used with no parameters on an OfficeMsoEncodingType subject, to the
' fixed integer 1257. The Export attribute lets MEF discover the class as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list. When
' that action executes, the result is written onto the accessor and the accessor is marked
' resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingBaltic Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingBalticResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingBaltic"

    Private Const _Id As String = "office.msoencoding.msoencodingbaltic"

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
            ' The subject and result ids must be kept paired with SubjectTypeIds and
            ' ResultTypeIds, so the action describes the same types as its resolver.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless accessor returns True; any argument makes the action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 1257 comes back on every call, with scope and context unused. The Result
            ' is stored on the accessor, resolved is set, and the same Result is returned.
            Dim r As Result = IntegerType.Result(1257)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
