' Exposes a URL member to scripts for three subject kinds: shared workspaces, their files and
' their links. The class is exported through MEF as an IElementResolver, and InitializeMetadata
' fills the inherited _actions list with one nested action per subject kind. At each script step,
' an action's CanHandle compares the previous step's TypeId with its own subject id. The matching
' action's Execute reads URL from the wrapped object by late binding and stores a String result on
' the accessor. Only the link action also writes URL, when the accessor is setting a value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute lets a container that imports IElementResolver find this class without
''' any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class URLResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' There is one action per id in SubjectTypeIds, and each is created with Nothing for its
        ' attributes argument.
        Dim action As New action_sharedworkspace_url(Nothing)
        _actions.Add(action)

        Dim action1 As New action_sharedworkspacefile_url(Nothing)
        _actions.Add(action1)

        Dim action2 As New action_sharedworkspacelink_url(Nothing)
        _actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "URL"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are joined by commas with no spaces, in the same order as the actions added
            ' in InitializeMetadata. Adding a subject kind means extending both this list and that
            ' method.
            Return OfficeSharedWorkspaceType.Id + "," + OfficeSharedWorkspaceFileType.Id + "," + OfficeSharedWorkspaceLinkType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' All three actions produce a String when reading, so one result id covers the whole
            ' resolver.
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is Shared so other code can name the resolver without an instance. TypeId returns the
    ''' same string, "office.url".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.url"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return URLResolver.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "url"
        End Get
    End Property

    Public Class action_sharedworkspace_url
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action is picked only when the step before produced a shared workspace. Every
            ' other TypeId gives False. Scope and context are not consulted.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' prevObj is typed Object, so URL is bound at run time. An object without that member
            ' fails here, not at compile time.
            Dim value As Object = prevObj.URL
            ' The raw value is wrapped as a String-typed result, and resolved marks the step as
            ' done for the caller.
            accessor.result = StringType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacefile_url
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' This is the same late-bound read as the workspace action, applied to a shared
            ' workspace file.
            Dim prevObj As Object = accessor.prev.result.Obj
            Dim value As Object = prevObj.URL
            accessor.result = StringType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_sharedworkspacelink_url
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Assignment path: the incoming StrVal goes through ScriptUtils.UndoubleQuotes before
            ' it is written to URL.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim prevObj As Object = accessor.prev.result.Obj
                prevObj.URL = v
                ' After a write, the result stays the link object itself rather than the new
                ' string, so a following step still operates on the link.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path, identical to the other two actions.
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim value As Object = prevObj.URL
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
