' Resolves msoAfterNode, used without arguments on a MsoRelativeNodePosition-typed subject, to the
' integer 2. MsoRelativeNodePositionResolver yields that subject type, so this constant is reached
' as a member of it. The class is exported to MEF as an IElementResolver. InitializeMetadata adds
' one action: CanHandle accepts only an accessor without parameters, and Execute stores the value
' on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoAfterNodeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Flagged noparam, which matches the zero-parameter check in CanHandle.
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAfterNode"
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
            ' Formed from the parent id office.msorelativenodeposition plus this name in
            ' lowercase.
            Return "office.msorelativenodeposition.msoafternode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoRelativeNodePositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameters make the action decline.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 2; msoBeforeNode gives 1, msoBeforeFirstSibling 3 and msoAfterLastSibling
            ' 4.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
