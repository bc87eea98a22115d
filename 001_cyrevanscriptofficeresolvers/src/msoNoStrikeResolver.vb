' Resolves msoNoStrike, looked up on an OfficeMsoTextStrikeType value, to the integer 0. A single
' Constant-flagged action does the work. CanHandle admits only an access with no parameters, and
' Execute puts an IntegerType result on the accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export makes the composition container treat this class as one more IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoNoStrikeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoNoStrike"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as msoSingleStrike, msoDoubleStrike and msoStrikeMixed, which return 1,
            ' 2 and -2.
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent type id followed by the lowercased name.
            Return "office.msotextstrike.msonostrike"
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
            ' The declared ids mirror the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextStrikeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Zero is returned as a real value here, not a missing one. msoNoUnderline and
            ' msoTabAlignLeft also return 0, under other subjects.
            Dim result As common.Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
