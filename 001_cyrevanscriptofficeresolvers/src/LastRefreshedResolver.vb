' Reads the time a shared workspace was last refreshed and hands it to scripts as a generic object
' result. InitializeMetadata registers a single action. Its CanHandle matches steps whose previous
' result is a shared workspace. Execute fetches LastRefreshed from that subject and wraps it with
' ObjectType. Nothing here writes the property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

''' <summary>
''' Get SharedWorkspace Last Refreshed Date
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LastRefreshedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        'sharedworkspace
        '[lastrefreshed]
        Dim action_sharedworkspace_lastrefreshed _
            = New action_sharedworkspace_lastrefreshed(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspace_lastrefreshed)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LastRefreshed"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as the generic Object type rather than a date type, so
            ' callers receive the value through ObjectType.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.lastrefreshed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lastrefreshed"
        End Get
    End Property

    Public Class action_sharedworkspace_lastrefreshed
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes,
                OfficeSharedWorkspaceType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) _
            As Boolean

            ' Selection depends only on the previous result's type id matching the shared
            ' workspace type.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id _
            Then Return True
            Return False

        End Function

        ''' <summary>
        ''' Execute never looks at isSettingValue, so any step routed here only reads the value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
            ByVal scope As Scope, ByVal context As ElementContext,
            ByVal accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            Dim result = subject.LastRefreshed
            ' The value is wrapped unchanged in an Object result and the accessor is marked
            ' resolved before returning it.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
