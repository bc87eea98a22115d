' Registers MsoSyncStatusType as a resolver that takes an OfficeType subject and yields a result
' tagged only with the OfficeMsoSyncStatusTypeType id. InitializeMetadata adds one zero-parameter
' action, and that action's CanHandle and Execute do the matching and the resolving.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' The MEF Export attribute lets a composition container find this class as an IElementResolver
''' without any direct reference to it.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoSyncStatusTypeResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        Dim a As New action_noparam(common.ResolverActionAttributes.None)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoSyncStatusType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msosyncstatustype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msosyncstatustype"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' These subject and result ids repeat SubjectTypeIds and ResultTypeIds, so a change to
            ' one must be made in both places.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSyncStatusTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An access that supplies any arguments is rejected.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim result = New common.Result
            ' Only TypeId is set and no value is stored; the msoSyncStatus constant resolvers take
            ' this id as their subject type.
            result.TypeId = OfficeMsoSyncStatusTypeType.Id

            accessor.result = result
            ' The result is stored on the accessor and marked resolved, and that same object is
            ' what the call returns.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
