' Lets scripts call CreateNew on a shared workspace object. The exported resolver registers one
' action with two object-typed parameters, URL and Name, and declares the shared workspace type as
' subject and the empty type as result. The action runs only after a step whose result is a shared
' workspace. It calls CreateNew late-bound with as many arguments as the script supplied, then
' hands back the preceding result instead of a new value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' 创建新的团队工作空间
<Export(GetType(IElementResolver))> _
Public Class CreateNewResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' from SharedWorkspace.CreateNew
        Dim action_sharedworkspace_createnew As New action_sharedworkspace_createnew(ResolverActionAttributes.None)
        ' Both parameters are declared object-typed, so the metadata puts no string restriction on
        ' the URL or the name.
        Dim action_sharedworkspace_createnew_param_url As New ElementResolverParameter("URL", ObjectType.Id, False)
        action_sharedworkspace_createnew.Add(action_sharedworkspace_createnew_param_url)
        Dim action_sharedworkspace_createnew_param_name As New ElementResolverParameter("Name", ObjectType.Id, False)
        action_sharedworkspace_createnew.Add(action_sharedworkspace_createnew_param_name)
        _actions.Add(action_sharedworkspace_createnew)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateNew"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSharedWorkspaceType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.createnew"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createnew"
        End Get
    End Property

    ' from SharedWorkspace.CreateNew
    Public Class action_sharedworkspace_createnew
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The only test is the previous result's type id; argument counts are sorted out in
            ' Execute.
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero, one or two arguments map onto CreateNew(), CreateNew(url) and CreateNew(url,
            ' name). For example, a script that gives only a URL takes the Has1Params branch.
            ' Three or more arguments match no branch, and the existing accessor.result is
            ' returned unchanged.
            If (accessor.Has0Params) Then
                Dim theSharedWorkspace As Object = accessor.prev.result.Obj
                ' Late-bound call on an Object; whatever CreateNew returns is discarded.
                theSharedWorkspace.CreateNew()
                ' Copying prev.result forward keeps the workspace as this step's result, so its
                ' TypeId stays the shared workspace type and the next step can act on the same
                ' workspace.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim theSharedWorkspace As Object = accessor.prev.result.Obj
                Dim theURL As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                theSharedWorkspace.CreateNew(theURL)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim theSharedWorkspace As Object = accessor.prev.result.Obj
                Dim theURL As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim theName As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Parsed values go through without any conversion, so their run-time types must
                ' suit the workspace's CreateNew.
                theSharedWorkspace.CreateNew(theURL, theName)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
