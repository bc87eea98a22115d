' Returns the integer 1 for a zero-argument use on an OfficeMsoParagraphAlignmentType subject. An
' MEF export makes it available as an IElementResolver. InitializeMetadata registers one Modifier
' action, whose CanHandle requires no parameters and whose Execute assigns IntegerType.Result(1)
' to accessor.result, sets resolved, and returns that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAlignLeftResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The mixed-case Name sits beside the all-lowercase Id below; they are separate
            ' strings and are not derived from each other.
            Return "msoAlignLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoParagraphAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoparagraphalignment.msoalignleft"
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
            ' The action's subject and result ids mirror the outer SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoParagraphAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' In this document, 1 is also returned by msoOrgChartLayoutStandard,
            ' msoOrgChartOrientationVertical and msoOrientationHorizontal, each under its own
            ' subject type.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
