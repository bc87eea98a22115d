' Exposes PutUpdate as a call with no parameters on sync subjects. Its one action accepts a
' previous result of the sync type, invokes the native PutUpdate method and yields the empty
' result, so no value passes to the next link.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class PutUpdateResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_sync_putupdate
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute reads no paramN fields and ignores the accessor's value, so a get and a set
        ''' resolve the same way.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim nativeSubject = accessor.prev.result.Obj
            nativeSubject.PutUpdate()

            ' The empty result only signals completion; any value the native call might return is
            ' dropped.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, which matches Execute passing none to PutUpdate.
        Dim action = New action_sync_putupdate(0)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PutUpdate"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.putupdate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "putupdate"
        End Get
    End Property
End Class
