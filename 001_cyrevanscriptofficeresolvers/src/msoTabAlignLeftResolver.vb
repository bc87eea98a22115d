' Resolves msoTabAlignLeft on an OfficeMsoTextTabAlignType value to the integer 0. Its one action
' is added with the Constant flag and accepts only the parameterless form in CanHandle. Execute
' then records an IntegerType result on the accessor and flags it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Exported through MEF so a composition container includes it among the IElementResolver
''' instances.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTabAlignLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTabAlignLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject links this constant to the type produced by MsoTextTabAlignResolver.
            Return OfficeMsoTextTabAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotexttabalign.msotabalignleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The generic constant icon shared by all the value resolvers.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' These ids mirror SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextTabAlignType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only the bare name qualifies.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' 0 is returned as a real integer result, not as an absent one, and resolved is still
            ' set.
            Dim result As common.Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
