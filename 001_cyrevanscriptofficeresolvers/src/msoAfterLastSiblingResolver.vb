' Resolves the name msoAfterLastSibling, used without arguments on a MsoRelativeNodePosition-typed
' subject, to the fixed integer 4. That subject type is what MsoRelativeNodePositionResolver
' produces, so a script reaches this constant through that name. MEF finds the class through its
' IElementResolver export. The single action added in InitializeMetadata accepts the accessor in
' CanHandle and builds the value in Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAfterLastSiblingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The noparam attribute goes with CanHandle's zero-parameter check.
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAfterLastSibling"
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
            ' Made of the parent type id, a dot, and this name in lowercase.
            Return "office.msorelativenodeposition.msoafterlastsibling"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the key constant with the other member resolvers here.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoRelativeNodePositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 4; the other positions give 1 for msoBeforeNode, 2 for msoAfterNode and 3
            ' for msoBeforeFirstSibling.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
