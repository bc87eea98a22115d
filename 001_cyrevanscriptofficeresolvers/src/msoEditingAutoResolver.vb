' Resolves msoEditingAuto, used with no parameters on an OfficeMsoEditingTypeType subject, to the
' fixed integer 0. The Export attribute lets MEF discover the class as an IElementResolver.
' InitializeMetadata adds one Constant-flagged action_noparam to the inherited _actions list. That
' action's Execute writes the result onto the accessor and marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoEditingAuto Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoEditingAutoResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoEditingAuto"

    Private Const _Id As String = "office.msoeditingtype.msoeditingauto"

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
            ' The subject and result ids passed here must match SubjectTypeIds and ResultTypeIds
            ' above, or the action and its resolver describe different types.
            MyBase.New("noparam", attributes, OfficeMsoEditingTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a zero-parameter accessor is accepted; one carrying any parameter is refused
            ' with False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Scope and context are ignored, so every call yields the same value 0. The result is
            ' stored on the accessor and also returned.
            Dim r As Result = IntegerType.Result(0)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
