' Supplies msoSyncVersionServer, a constant on the OfficeMsoSyncVersionTypeType subject that
' resolves to the integer 1. InitializeMetadata adds one IsConstants action, whose CanHandle
' accepts only parameterless access and whose Execute returns 1 wrapped by IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' MEF picks this resolver up through its IElementResolver export.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncVersionServerResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' It has a single action carrying the IsConstants flag.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncVersionServer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoSyncVersionTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id is "office.msosyncversiontype" plus a dot and the lowercased constant name.
            Return "office.msosyncversiontype.msosyncversionserver"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' It shares the "constant" image key with the other constant resolvers in this set.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' These ids repeat the resolver's subject and result type properties and must stay in
            ' sync with them.
            MyBase.New("noparam", attributes, OfficeMsoSyncVersionTypeType.Id, common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Arguments are rejected.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' It always wraps the integer 1, whatever the scope or context.
            result = common.IntegerType.Result(1)

            accessor.result = result
            ' Marking the accessor resolved signals that it now holds the final result.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
