' Supplies the constant msoSyncStatusLocalChanges for a subject of OfficeMsoSyncStatusTypeType,
' always resolving to the integer 3. One IsConstants action is registered in InitializeMetadata:
' CanHandle accepts it only when no parameters are given, and Execute wraps 3 as an IntegerType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' MEF composition finds this class through its IElementResolver export.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncStatusLocalChangesResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' It uses IsConstants, as every constant resolver in this set does.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncStatusLocalChanges"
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
            ' The id has the form "<subject type id>.<lowercased name>", so it starts with
            ' "office.msosyncstatustype".
            Return "office.msosyncstatustype.msosyncstatuslocalchanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The shared "constant" key is used rather than a per-name image.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' These ids must match the resolver's SubjectTypeIds and ResultTypeIds properties.
            MyBase.New("noparam", attributes, OfficeMsoSyncStatusTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An access with arguments does not match.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' The value is the fixed integer 3, whatever the scope or context holds.
            result = common.IntegerType.Result(3)

            accessor.result = result
            ' The result is recorded on the accessor and flagged resolved before the same object
            ' is returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
