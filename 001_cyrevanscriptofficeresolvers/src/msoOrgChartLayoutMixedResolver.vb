' Gives the integer -2 for a parameterless use on an OfficeMsoOrgChartLayoutTypeType subject, the
' type produced by MsoOrgChartLayoutTypeResolver in this document. The class is exported to MEF as
' an IElementResolver. InitializeMetadata registers one Modifier action. The action accepts only
' zero parameters and stores IntegerType.Result(-2) on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrgChartLayoutMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrgChartLayoutMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This matches MsoOrgChartLayoutTypeResolver's ResultTypeIds, which is what lets this
            ' constant follow that element.
            Return OfficeMsoOrgChartLayoutTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorgchartlayouttype.msoorgchartlayoutmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoOrgChartLayoutTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' One or more parameters make the action decline; the constant takes no arguments.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The negative value is passed to IntegerType.Result as is; the
            ' OrgChartOrientationMixed and OrientationMixed resolvers return the same -2 under
            ' their own subject types.
            Dim actionResult As Result = IntegerType.Result(-2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
