' Answers whether a shared workspace collection has exceeded its item count, for five collection
' kinds: files, folders, links, members and tasks. MEF discovers it through the IElementResolver
' export. Each kind has its own nested action, and each action's CanHandle matches exactly one
' collection type id. All five read ItemCountExceeded from the wrapped collection and return it as
' a Boolean result. InitializeMetadata registers the five actions in _actions. SubjectTypeIds
' lists the same five ids joined by commas, so the advertised subjects and the registered actions
' must be kept in step when a kind is added or removed.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class ItemCountExceededResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Covers the files collection; it reads the flag and never writes it, having no isSettingValue
    ''' branch.
    ''' </summary>
    Public Shadows Class action_sharedworkspacefiles_itemcountexceeded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The files type id is the input and Boolean is the output; the other four actions
            ' differ only in the collection id used here and in CanHandle.
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Because each action tests a distinct id, at most one of the five can accept a given
            ' preceding result.
            Return If(accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' ItemCountExceeded is read directly from the raw collection object held by the
            ' previous result.
            Dim sharedworkspacefiles = accessor.prev.result.Obj
            Dim itemcountexceeded = sharedworkspacefiles.ItemCountExceeded
            accessor.result = BooleanType.Result(itemcountexceeded)
            ' resolved is set together with result so the caller treats this step as handled.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Folders counterpart of the files action, with the same read-only flow.
    ''' </summary>
    Public Shadows Class action_sharedworkspacefolders_itemcountexceeded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result carrying the folders type id.
            Return If(accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sharedworkspacefolders = accessor.prev.result.Obj
            Dim itemcountexceeded = sharedworkspacefolders.ItemCountExceeded
            accessor.result = BooleanType.Result(itemcountexceeded)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Links counterpart, identical in shape to the files action.
    ''' </summary>
    Public Shadows Class action_sharedworkspacelinks_itemcountexceeded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the links type id only.
            Return If(accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sharedworkspacelinks = accessor.prev.result.Obj
            Dim itemcountexceeded = sharedworkspacelinks.ItemCountExceeded
            accessor.result = BooleanType.Result(itemcountexceeded)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Members counterpart, identical in shape to the files action.
    ''' </summary>
    Public Shadows Class action_sharedworkspacemembers_itemcountexceeded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the members type id only.
            Return If(accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sharedworkspacemembers = accessor.prev.result.Obj
            Dim itemcountexceeded = sharedworkspacemembers.ItemCountExceeded
            accessor.result = BooleanType.Result(itemcountexceeded)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Tasks counterpart, identical in shape to the files action.
    ''' </summary>
    Public Shadows Class action_sharedworkspacetasks_itemcountexceeded
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches the tasks type id only.
            Return If(accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sharedworkspacetasks = accessor.prev.result.Obj
            Dim itemcountexceeded = sharedworkspacetasks.ItemCountExceeded
            accessor.result = BooleanType.Result(itemcountexceeded)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Each action is built with Nothing for its attributes and added in files, folders, links,
        ' members, tasks order, the same order used in SubjectTypeIds.
        Dim action_sharedworkspacefiles_itemcountexceeded = New action_sharedworkspacefiles_itemcountexceeded(Nothing)
        Me._actions.Add(action_sharedworkspacefiles_itemcountexceeded)
        Dim action_sharedworkspacefolders_itemcountexceeded = New action_sharedworkspacefolders_itemcountexceeded(Nothing)
        Me._actions.Add(action_sharedworkspacefolders_itemcountexceeded)
        Dim action_sharedworkspacelinks_itemcountexceeded = New action_sharedworkspacelinks_itemcountexceeded(Nothing)
        Me._actions.Add(action_sharedworkspacelinks_itemcountexceeded)
        Dim action_sharedworkspacemembers_itemcountexceeded = New action_sharedworkspacemembers_itemcountexceeded(Nothing)
        Me._actions.Add(action_sharedworkspacemembers_itemcountexceeded)
        Dim action_sharedworkspacetasks_itemcountexceeded = New action_sharedworkspacetasks_itemcountexceeded(Nothing)
        ' Leaving any of these Add calls out would stop that collection kind from resolving, even
        ' though SubjectTypeIds would still list it.
        Me._actions.Add(action_sharedworkspacetasks_itemcountexceeded)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ItemCountExceeded"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Builds one comma-separated string of the five subject ids, for example files id,
            ' then a comma, then the folders id, and so on through tasks, with no trailing comma.
            Return OfficeSharedWorkspaceFilesType.Id + "," + OfficeSharedWorkspaceFoldersType.Id + "," + OfficeSharedWorkspaceLinksType.Id + "," + OfficeSharedWorkspaceMembersType.Id + "," + OfficeSharedWorkspaceTasksType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' All five actions share this single Boolean result type.
            Return BooleanType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' The instance TypeId forwards to the shared Id, so both return the same key.
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.itemcountexceeded"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "itemcountexceeded"
        End Get
    End Property

End Class
