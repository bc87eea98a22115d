' Resolves msoTabAlignCenter on an OfficeMsoTextTabAlignType value to the integer 1. Its sole
' action carries the Constant flag. The engine asks CanHandle, which accepts only a parameterless
' access, and then Execute stores an IntegerType result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Picked up through MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTabAlignCenterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoTabAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type that MsoTextTabAlignResolver produces, shared by the left,
            ' center, right, decimal and mixed resolvers.
            Return OfficeMsoTextTabAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built as the tab-align type id plus this lowercased name.
            Return "office.msotexttabalign.msotabaligncenter"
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
            ' Keep these in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextTabAlignType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Among the tab-align values, left is 0, center 1, right 2, decimal 3 and mixed -2.
            ' msoSingleStrike also returns 1, under a different subject.
            Dim result As common.Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
