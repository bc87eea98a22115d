' Maps a parameterless use on an OfficeMsoParagraphAlignmentType subject to the integer 4,
' produced by IntegerType.Result. MEF loads the class through its IElementResolver export. Its
' only action, registered with the Modifier attribute in InitializeMetadata, accepts zero
' parameters and places the integer Result on the accessor, flagging it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAlignJustifyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAlignJustify"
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
            ' TypeId returns this same string, so the static and instance keys cannot diverge.
            Return "office.msoparagraphalignment.msoalignjustify"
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
            MyBase.New("noparam", attributes, OfficeMsoParagraphAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Calls with parameters are not handled; no other action exists to take them.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The same integer can come from another subject type: msoOrgChartLayoutRightHanging
            ' also returns 4, so the number alone does not tell which constant produced it.
            Dim actionResult As Result = IntegerType.Result(4)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
