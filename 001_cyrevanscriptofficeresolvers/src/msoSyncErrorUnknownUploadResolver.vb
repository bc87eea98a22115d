' Exports through MEF an IElementResolver for the name msoSyncErrorUnknownUpload, which is looked
' up on the MsoSyncErrorType subject and resolves to an integer. InitializeMetadata registers one
' action flagged Constant. The action matches only accessors with no parameters. Its Execute
' returns the same integer result on every call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoSyncErrorUnknownUploadResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute sets this apart from type resolvers, whose actions use None; the
        ' value never depends on context.
        Dim noparam_action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noparam_action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSyncErrorUnknownUpload"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the sync-error type, so this name resolves as a member of that type,
            ' not of Office itself.
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosyncerrortype.msosyncerrorunknownupload"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The generic constant image is used in place of a name-specific key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New(
                "noparam", attributes,
                OfficeMsoSyncErrorTypeType.Id,
                IntegerType.Id
            )
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Arguments are not accepted; only the bare name matches.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer 9 is fixed, so scope and context have no effect on the result.
            Dim result = IntegerType.Result(9)

            ' Storing the result and setting resolved on the accessor exposes it to the caller.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
