' Resolves msoEncodingCentralEuropean, used with no parameters on an OfficeMsoEncodingType
' subject, to the fixed integer 1250. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. That action's Execute stores the integer on the accessor and marks the accessor
' resolved, then returns the stored result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEncodingCentralEuropean Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEncodingCentralEuropeanResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEncodingCentralEuropean"

    Private Const _Id As String = "office.msoencoding.msoencodingcentraleuropean"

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
            ' The OfficeMsoEncodingType and IntegerType ids here mirror SubjectTypeIds and
            ' ResultTypeIds; changing one without the other puts the action out of step with its
            ' resolver.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter on the accessor gives False, so only the bare constant name is
            ' handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call yields 1250 whatever the scope or context. The Result is set on the
            ' accessor, the accessor is marked resolved, and the same object is returned.
            Dim r As Result = IntegerType.Result(1250)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
