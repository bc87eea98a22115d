' Resolves msoTabAlignMixed on an OfficeMsoTextTabAlignType value to the integer -2. It registers
' one Constant-flagged action. CanHandle admits only an access with no parameters, and Execute
' builds the IntegerType result, stores it on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export makes the class available to a container as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTabAlignMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant flag, like the other tab-align resolvers.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTabAlignMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the left, center, right and decimal resolvers.
            Return OfficeMsoTextTabAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Tab-align type id, dot, lowercased name.
            Return "office.msotexttabalign.msotabalignmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoTextTabAlignType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a zero-parameter access is handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' This is the only negative tab-align value. msoStrikeMixed returns the same -2 for
            ' its own subject.
            Dim result As common.Result = IntegerType.Result(-2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
