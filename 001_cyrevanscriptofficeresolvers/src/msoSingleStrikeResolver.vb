' Resolves msoSingleStrike on an OfficeMsoTextStrikeType value to the integer 1. The nested action
' is registered with the Constant flag and accepts only a parameterless access in CanHandle.
' Execute then places an IntegerType result on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The Export attribute makes the class discoverable by MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoSingleStrikeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSingleStrike"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declares an IntegerType result, which matches what Execute builds.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the pattern of parent id, dot, lowercased name.
            Return "office.msotextstrike.msosinglestrike"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to the resolver's own properties.
            MyBase.New("noparam", attributes, OfficeMsoTextStrikeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' The value 1 sits between msoNoStrike's 0 and msoDoubleStrike's 2 under the same
            ' subject type.
            Dim result As common.Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
