' Resolves msoEditingSymmetric, used with no parameters on an OfficeMsoEditingTypeType subject, to
' the fixed integer 3. The Export attribute registers the class with MEF as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list. When
' executed, that action writes its result to the accessor and flags it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEditingSymmetric Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEditingSymmetricResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEditingSymmetric"

    Private Const _Id As String = "office.msoeditingtype.msoeditingsymmetric"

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
            Return OfficeMsoEditingTypeType.Id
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
            ' Subject and result ids must stay paired with SubjectTypeIds and ResultTypeIds; if
            ' one changes alone, the action advertises different types than its resolver.
            MyBase.New("noparam", attributes, OfficeMsoEditingTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any accessor that has parameters is refused, so only the bare constant name
            ' resolves.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call yields 3, independent of scope and context. The result is kept on the
            ' accessor, the accessor is set resolved, and the same object is returned.
            Dim r As Result = IntegerType.Result(3)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
