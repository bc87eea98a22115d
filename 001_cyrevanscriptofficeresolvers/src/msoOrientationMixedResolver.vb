' Resolves a parameterless use on an OfficeMsoOrientationType subject to the integer -2. Its MEF
' export registers it as an IElementResolver. InitializeMetadata adds one action with the Modifier
' attribute. CanHandle admits only zero parameters, and Execute sets accessor.result to
' IntegerType.Result(-2), flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrientationMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrientationMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the parent key "office.msoorientation" plus this constant's lowercase
            ' name; TypeId returns it.
            Return "office.msoorientation.msoorientationmixed"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params alone decides; the outcome is True with no parameters and False
            ' otherwise.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, a zero-argument use yields IntegerType.Result(-2), the same number used
            ' by the two other Mixed resolvers under their own subject types.
            Dim actionResult As Result = IntegerType.Result(-2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
