' Resolves msoBeforeNode, used without arguments on a MsoRelativeNodePosition-typed subject, to
' the integer 1. MsoRelativeNodePositionResolver produces that subject type, so a script names the
' type first and then this constant. The class is exported through MEF as an IElementResolver.
' InitializeMetadata registers the single action; its CanHandle requires zero parameters, and its
' Execute builds and stores the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBeforeNodeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBeforeNode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoRelativeNodePositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Combines the parent id office.msorelativenodeposition with this name in lowercase.
            Return "office.msorelativenodeposition.msobeforenode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The constant key is shared by every member resolver in this group.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoRelativeNodePositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor that carries parameters is rejected.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 1, the lowest of the four positions; msoAfterLastSibling is the highest at
            ' 4.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
