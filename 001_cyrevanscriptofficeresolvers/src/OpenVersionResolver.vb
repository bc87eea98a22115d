' Lets a script call OpenVersion on an Office sync object, passing one parameter of the sync
' version type. InitializeMetadata registers a single action with that parameter. The action's
' Execute reads the parameter from accessor.param1, invokes OpenVersion on the wrapped object and
' yields an empty result, so the call gives nothing further to chain on.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class OpenVersionResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub
    ''' <summary>
    ''' The parameter is declared with OfficeMsoSyncVersionTypeType as its type id. It is attached
    ''' to the action before the action goes into _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_sync_openversion As New action_sync_openversion(ResolverActionAttributes.None)
        Dim action_sync_openversion_param_SyncVersionType As New ElementResolverParameter("SyncVersionType", OfficeMsoSyncVersionTypeType.Id, False)
        action_sync_openversion.Add(action_sync_openversion_param_SyncVersionType)
        _actions.Add(action_sync_openversion)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OpenVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    ''' <summary>
    ''' EmptyType signals that the call is made only for its effect on the sync object.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.openversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "openversion"
        End Get
    End Property

#Region "Actions"
#Region "action_sync_openversion"
    Public Class action_sync_openversion
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a result whose type id is exactly the sync type.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeSyncType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The parameter is parsed by ScriptUtils.ParseAccessorParam and passed to OpenVersion
            ' as is. param1 is the only argument read, matching the single parameter registered in
            ' InitializeMetadata.
            Dim SyncVersionType = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj.OpenVersion(SyncVersionType)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
#End Region

End Class
