' Resolves msoPropertyTypeNumber, used with no parameters on an OfficeMsoDocPropertiesType
' subject, to the fixed integer 1. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. When that action executes, its result is stored on the accessor and the accessor
' is marked resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoPropertyTypeNumber Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoPropertyTypeNumberResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoPropertyTypeNumber"

    Private Const _Id As String = "office.msodocproperties.msopropertytypenumber"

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
            Return OfficeMsoDocPropertiesType.Id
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
            ' Subject OfficeMsoDocPropertiesType and result IntegerType match SubjectTypeIds and
            ' ResultTypeIds above; keep the two in step when either changes.
            MyBase.New("noparam", attributes, OfficeMsoDocPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an accessor with zero parameters is accepted; anything passed to it makes
            ' CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Scope and context are unused, so each call gives 1. The Result is assigned to the
            ' accessor, the accessor is flagged resolved, and the same Result is returned.
            Dim r As Result = IntegerType.Result(1)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
