' Resolves msoEditingCorner, used with no parameters on an OfficeMsoEditingTypeType subject, to
' the fixed integer 1. The Export attribute lets MEF discover the class as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list. When
' that action runs, its result is placed on the accessor and the accessor is marked resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEditingCorner Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEditingCornerResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEditingCorner"

    Private Const _Id As String = "office.msoeditingtype.msoeditingcorner"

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
            ' Subject OfficeMsoEditingTypeType and result IntegerType, in the same pairing as
            ' SubjectTypeIds and ResultTypeIds report; change both sides together.
            MyBase.New("noparam", attributes, OfficeMsoEditingTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the accessor has no parameters; any argument makes this
            ' action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value does not depend on scope, context or resolver: each call produces 1. The
            ' same Result is both stored on the accessor and returned.
            Dim r As Result = IntegerType.Result(1)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
