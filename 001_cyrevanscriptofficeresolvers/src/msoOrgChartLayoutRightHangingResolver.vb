' Resolves to the integer 4 when used without parameters on an OfficeMsoOrgChartLayoutTypeType
' subject. The class is found by MEF through its IElementResolver export. InitializeMetadata adds
' its one Modifier action. CanHandle checks only Has0Params, and Execute builds the integer
' Result, attaches it to the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoOrgChartLayoutRightHangingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoOrgChartLayoutRightHanging"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoOrgChartLayoutTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Extends the parent key "office.msoorgchartlayouttype" with this constant's lowercase
            ' name; TypeId returns the same string.
            Return "office.msoorgchartlayouttype.msoorgchartlayoutrighthanging"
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
            ' The subject must stay OfficeMsoOrgChartLayoutTypeType, the same as SubjectTypeIds
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoOrgChartLayoutTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, a zero-argument use leaves accessor.result holding
            ' IntegerType.Result(4), which is the same value msoAlignJustify yields for a
            ' different subject type.
            Dim actionResult As Result = IntegerType.Result(4)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
