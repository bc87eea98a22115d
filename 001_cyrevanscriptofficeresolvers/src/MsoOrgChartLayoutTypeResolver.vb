' Resolves a zero-argument element on an OfficeType subject to a Result typed
' OfficeMsoOrgChartLayoutTypeType. The Export attribute makes the class discoverable by MEF as an
' IElementResolver. InitializeMetadata registers the single nested action. Its CanHandle accepts
' only the parameterless form, and its Execute writes the typed Result onto the accessor. That
' result type is the subject type of the msoOrgChartLayout constant resolvers in this document, so
' those constants apply to what this element yields.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoOrgChartLayoutTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoOrgChartLayoutType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoOrgChartLayoutTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lowercase dotted key, also returned by TypeId; the constant resolvers of this type extend
    ''' it, as in "office.msoorgchartlayouttype.msoorgchartlayoutmixed".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorgchartlayouttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoorgchartlayouttype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The two type ids repeat SubjectTypeIds and ResultTypeIds above, so a change to
            ' either must be made in both places.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoOrgChartLayoutTypeType.Id)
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
            actionResult.TypeId = OfficeMsoOrgChartLayoutTypeType.Id
            ' Only TypeId is set on the Result; it is stored, flagged resolved, and the same
            ' object is returned.
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
