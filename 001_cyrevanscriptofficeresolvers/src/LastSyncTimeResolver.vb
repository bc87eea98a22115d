' Reads the last synchronization time from a sync object and returns it to scripts wrapped as a
' generic object. InitializeMetadata registers one parameterless action. CanHandle accepts a step
' whose previous result is a sync object. Execute then reads LastSyncTime and stores the wrapped
' value as the accessor's result. No assignment path exists.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get Sync Last Sync Time
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LastSyncTimeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'sync
        '[lastsynctime]
        Dim action_sync_lastsynctime _
            = New action_sync_lastsynctime(ResolverActionAttributes.None)
        _actions.Add(action_sync_lastsynctime)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LastSyncTime"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as the generic Object type, so the time reaches scripts without conversion
            ' to a date type.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.lastsynctime"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lastsynctime"
        End Get
    End Property

    Public Class action_sync_lastsynctime
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes,
                OfficeSyncType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Only the previous result's type id is compared; all other arguments are ignored.
            If accessor.prev.result.TypeId = OfficeSyncType.Id _
            Then Return True
            Return False

        End Function

        ''' <summary>
        ''' No isSettingValue branch: even an assignment form would only read the property.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim result = subject.LastSyncTime
            ' The raw value is wrapped with ObjectType, stored on the accessor, marked resolved
            ' and returned as the same object.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
