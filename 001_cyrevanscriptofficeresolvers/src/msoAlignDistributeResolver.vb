' Provides the integer 5 as a parameterless element on an OfficeMsoParagraphAlignmentType subject,
' wrapped by IntegerType.Result. It is discovered through its MEF export as an IElementResolver.
' InitializeMetadata registers one Modifier action. CanHandle passes only when the accessor has
' zero parameters, and Execute writes the Result onto the accessor before returning it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAlignDistributeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Modifier, like the other constant resolvers, unlike the None used by the three type
        ' resolvers at the top of this document.
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.Modifier)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAlignDistribute"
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
            Return "office.msoparagraphalignment.msoaligndistribute"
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
            ' The subject is the alignment type and the result is IntegerType, mirroring
            ' SubjectTypeIds and ResultTypeIds; keep both places in step.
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
            ' For example, a parameterless use on an alignment subject sets accessor.result to
            ' IntegerType.Result(5) and accessor.resolved to True.
            Dim actionResult As Result = IntegerType.Result(5)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
