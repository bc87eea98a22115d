' Resolves msoTabAlignRight on an OfficeMsoTextTabAlignType value to the integer 2. The one action
' is registered with the Constant flag. The engine checks CanHandle, which is true only without
' parameters, and then Execute stores an IntegerType result on the accessor, sets resolved and
' returns the result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Found by MEF through this Export as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTabAlignRightResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant flag, as on the other alignment values.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTabAlignRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type that MsoTextTabAlignResolver produces.
            Return OfficeMsoTextTabAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Tab-align type id plus this lowercased name.
            Return "office.msotexttabalign.msotabalignright"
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
            ' These ids mirror the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextTabAlignType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' 2 follows left 0 and center 1. msoDoubleStrike also returns 2, under the strike
            ' subject.
            Dim result As common.Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
