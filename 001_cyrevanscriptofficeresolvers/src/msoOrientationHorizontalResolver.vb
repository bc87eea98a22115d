' Supplies the integer 1 for a zero-argument use on an OfficeMsoOrientationType subject, the type
' that MsoOrientationResolver produces. The class is discovered by MEF as an IElementResolver.
' InitializeMetadata registers a single Modifier action, which accepts only a parameterless call
' and assigns the integer Result to the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrientationHorizontalResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrientationHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This matches MsoOrientationResolver's ResultTypeIds, so this constant resolves on
            ' that element's result.
            Return OfficeMsoOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorientation.msoorientationhorizontal"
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
            ' The subject and result ids here must match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is the same 1 that msoOrientationVertical's sibling constants elsewhere in
            ' this document also use, so only the subject type keeps them apart.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
