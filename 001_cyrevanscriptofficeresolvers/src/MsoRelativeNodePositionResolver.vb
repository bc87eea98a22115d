' Turns the name MsoRelativeNodePosition, used without arguments on an Office subject, into a
' result tagged only with the OfficeMsoRelativeNodePositionType id. The class is exported to MEF
' as an IElementResolver, and InitializeMetadata adds its single action. That action's CanHandle
' filters the accessor before Execute builds the tagged result. msoBeforeNode, msoAfterNode and
' the two sibling resolvers take this type as their subject, which is how a script reaches those
' integer constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoRelativeNodePositionResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None, while the member constants use noparam.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoRelativeNodePosition"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoRelativeNodePositionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The member resolvers build their ids by adding a dot and their own lowercase name to
            ' this one, for example office.msorelativenodeposition.msoafternode.
            Return "office.msorelativenodeposition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msorelativenodeposition"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoRelativeNodePositionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor that has any parameters is declined here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As New cyrevan.script.common.Result
            ' Only TypeId is filled in; the result holds no value of its own.
            result.TypeId = OfficeMsoRelativeNodePositionType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
