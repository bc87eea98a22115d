' Defines the constant msoSyncStatusNoSharedWorkspace for the OfficeMsoSyncStatusTypeType subject,
' and it always resolves to the integer 0. InitializeMetadata adds one action flagged IsConstants.
' That action rejects any parameters and, in Execute, returns 0 as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' MEF discovers the resolver through this export.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncStatusNoSharedWorkspaceResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' The constant flag is set on the only action here.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncStatusNoSharedWorkspace"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id is built as the subject type id followed by a dot and the lowercased constant
            ' name.
            Return "office.msosyncstatustype.msosyncstatusnosharedworkspace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' It uses the common image key for constants.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' These ids repeat SubjectTypeIds and ResultTypeIds and must stay consistent with
            ' them.
            MyBase.New("noparam", attributes, OfficeMsoSyncStatusTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only access with zero parameters is handled.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' The result is the fixed integer 0, independent of scope, context and subject.
            result = common.IntegerType.Result(0)

            accessor.result = result
            ' The accessor keeps the result and is marked resolved, and the same object is then
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
