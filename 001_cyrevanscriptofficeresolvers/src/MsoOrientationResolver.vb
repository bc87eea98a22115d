' Resolves a parameterless element on an OfficeType subject to a Result whose TypeId is
' OfficeMsoOrientationType.Id. Because it is exported as IElementResolver, MEF composition finds
' the class. Its one action, added in InitializeMetadata, accepts only a call with zero parameters
' and then fills the accessor. The msoOrientationHorizontal, msoOrientationMixed and
' msoOrientationVertical resolvers use that type as their subject, so they resolve on this
' element's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoOrientationResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoOrientation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoOrientationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A per-element image key, unlike the shared "constant" key that the member resolvers return.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoorientation"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeType and result OfficeMsoOrientationType, matching the outer
            ' SubjectTypeIds and ResultTypeIds; keep the two places in step.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoOrientationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim actionResult As New Result
            actionResult.TypeId = OfficeMsoOrientationType.Id
            accessor.result = actionResult
            accessor.resolved = True
            ' Returning accessor.result rather than the local gives callers the exact object left
            ' on the accessor.
            Return accessor.result
        End Function
    End Class

End Class
