' Resolves the name MsoTextStrike on an OfficeType subject to a result typed as
' OfficeMsoTextStrikeType. The strike constant resolvers take that type as their subject.
' InitializeMetadata registers one nested action. The engine asks its CanHandle whether an access
' fits, then calls Execute, which writes the typed result onto the accessor and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container find this class as an IElementResolver
''' without it being listed by hand.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoTextStrikeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registered with None, not the Constant flag that msoDoubleStrike, msoNoStrike,
        ' msoSingleStrike and msoStrikeMixed pass.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoTextStrike"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextstrike"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msotextstrike"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' These ids repeat SubjectTypeIds and ResultTypeIds above and must change together
            ' with them.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextStrikeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' An access with any parameters is refused, so only the bare name resolves.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' The Result holds only a type id and no value, so it acts as a typed handle for the
            ' member lookups that follow.
            Dim accessvar As New common.Result()
            accessvar.TypeId = OfficeMsoTextStrikeType.Id
            accessor.result = accessvar
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
