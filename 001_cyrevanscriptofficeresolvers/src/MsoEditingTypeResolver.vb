' Resolves the name MsoEditingType, used with no parameters on an OfficeType subject, to a value
' typed OfficeMsoEditingTypeType. The Export attribute lets a MEF catalog discover the class as an
' IElementResolver. InitializeMetadata adds one action_noparam, with no attributes set, to the
' inherited _actions list. That action's Execute hands back a Result that carries only a type id,
' where the constant resolvers that follow carry a fixed integer.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "MsoEditingType Resolver"
<Export(GetType(IElementResolver))>
Public Class MsoEditingTypeResolver
    Inherits AbstractOfficeResolver
    Private Const _Name As String = "MsoEditingType"
    Private Const _Id As String = "office.msoeditingtype"

#Region "ctors"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As action_noparam
        ' Flagged None, where the constant resolvers pass Constant; the value produced here is a
        ' typed Result with no literal value.
        a = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoEditingTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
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
            Return "msoeditingtype"
        End Get
    End Property
#End Region

#Region "Local Class action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoEditingTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor carrying any parameter gets False, so only the bare name is handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is built on each call with only TypeId set. It is stored on the
            ' accessor, marked resolved and returned as the same object.
            Dim r As New Result
            r.TypeId = OfficeMsoEditingTypeType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
