' Returns the integer -2 when used with no parameters on an OfficeMsoOrgChartOrientationType
' subject, the type that MsoOrgChartOrientationResolver yields. The class is exported to MEF as an
' IElementResolver. InitializeMetadata registers one Modifier action. CanHandle requires zero
' parameters, and Execute wraps -2 with IntegerType.Result, stores it on the accessor and returns
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrgChartOrientationMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrgChartOrientationMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This equals MsoOrgChartOrientationResolver's ResultTypeIds, which ties this constant
            ' to that element's result.
            Return OfficeMsoOrgChartOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorgchartorientation.msoorgchartorientationmixed"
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
            ' Subject and result ids follow SubjectTypeIds and ResultTypeIds above and must be
            ' changed with them.
            MyBase.New("noparam", attributes, OfficeMsoOrgChartOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' -2 is passed straight to IntegerType.Result; the same number comes from the other
            ' two Mixed resolvers under different subject types.
            Dim actionResult As Result = IntegerType.Result(-2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
