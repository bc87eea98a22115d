Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported through MEF as an IElementResolver and created through the public parameterless
''' constructor.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OpenResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub
    ''' <summary>
    ''' The document version action takes no parameters. The blog action declares seven and the data
    ''' source action five, all built with False as the third argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The document library version action gets no ElementResolverParameter entries, which
        ' matches its Execute, since that calls Open with no arguments.
        Dim action_documentlibraryversion_open As New action_documentlibraryversion_open(ResolverActionAttributes.None)
        ' Actions are added to _actions in the order of these Add calls, so the document library
        ' version action comes first.
        _actions.Add(action_documentlibraryversion_open)
        Dim action_iblogextensibility_open As New action_iblogextensibility_open(ResolverActionAttributes.None)
        ' Parameters are appended in the order of these Add calls, so moving a line changes the
        ' position the metadata gives that parameter.
        Dim action_iblogextensibility_open_param_Account As New ElementResolverParameter("Account", StringType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_Account)
        Dim action_iblogextensibility_open_param_PostID As New ElementResolverParameter("PostID", StringType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_PostID)
        Dim action_iblogextensibility_open_param_ParentWindow As New ElementResolverParameter("ParentWindow", IntegerType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_ParentWindow)
        Dim action_iblogextensibility_open_param_xHTML As New ElementResolverParameter("xHTML", StringType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_xHTML)
        Dim action_iblogextensibility_open_param_Title As New ElementResolverParameter("Title", StringType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_Title)
        Dim action_iblogextensibility_open_param_DatePosted As New ElementResolverParameter("DatePosted", StringType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_DatePosted)
        ' This parameter and the first four data source parameters have an empty name, so scripts
        ' can only supply them by position.
        Dim action_iblogextensibility_open_param_unnamed_7 As New ElementResolverParameter("", ObjectType.Id, False)
        action_iblogextensibility_open.Add(action_iblogextensibility_open_param_unnamed_7)
        ' The blog action is added to _actions only after all seven of its parameters are
        ' attached.
        _actions.Add(action_iblogextensibility_open)
        ' Of the data source action's five parameters, only the last has a name.
        Dim action_officedatasourceobject_open As New action_officedatasourceobject_open(ResolverActionAttributes.None)
        Dim action_officedatasourceobject_open_param_unnamed_1 As New ElementResolverParameter("", ObjectType.Id, False)
        action_officedatasourceobject_open.Add(action_officedatasourceobject_open_param_unnamed_1)
        Dim action_officedatasourceobject_open_param_unnamed_2 As New ElementResolverParameter("", ObjectType.Id, False)
        action_officedatasourceobject_open.Add(action_officedatasourceobject_open_param_unnamed_2)
        Dim action_officedatasourceobject_open_param_unnamed_3 As New ElementResolverParameter("", ObjectType.Id, False)
        action_officedatasourceobject_open.Add(action_officedatasourceobject_open_param_unnamed_3)
        Dim action_officedatasourceobject_open_param_unnamed_4 As New ElementResolverParameter("", ObjectType.Id, False)
        action_officedatasourceobject_open.Add(action_officedatasourceobject_open_param_unnamed_4)
        ' fNeverPrompt is passed only by the five-argument branch of the data source action.
        Dim action_officedatasourceobject_open_param_fNeverPrompt As New ElementResolverParameter("fNeverPrompt", IntegerType.Id, False)
        action_officedatasourceobject_open.Add(action_officedatasourceobject_open_param_fNeverPrompt)
        ' Three actions end up in _actions, one for each subject type listed in SubjectTypeIds.
        _actions.Add(action_officedatasourceobject_open)
    End Sub

    ''' <summary>
    ''' This is a fixed string and does not change with the subject type being handled.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Open"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three subject types, each matched by exactly one action registered in
            ' InitializeMetadata.
            Return OfficeDocumentLibraryVersionType.Id & "," & OfficeIBlogExtensibilityType.Id & "," & OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result type id is reported for the resolver as a whole. Each action's own result
            ' type id is passed to its base constructor instead.
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is Shared so callers can read the id without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.open"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' This forwards to the shared Id, so the instance id and the static id cannot differ.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "open"
        End Get
    End Property

#Region "Actions"
#Region "action_documentlibraryversion_open"
    ''' <summary>
    ''' This action is chosen when the previous step's result carries the document library version
    ''' type id. It reads no script parameters.
    ''' </summary>
    Public Class action_documentlibraryversion_open
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action's name, its attributes, the subject type id
            ' it consumes and the result type id it produces.
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared. The parameter count plays no
            ' part, and accessor.prev and its result must already be set.
            Return (accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id)
        End Function

        ''' <summary>
        ''' Whatever Open returns is wrapped as a plain object result, so later steps see
        ''' ObjectType.Id rather than a more specific type id.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Open is called with no arguments on whatever object the previous step produced.
            Dim o = obj.Open()
            accessor.result = ObjectType.Result(o)
            ' Setting resolved to True records that this step produced a value. The same result is
            ' also returned to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
#Region "action_iblogextensibility_open"
    Public Class action_iblogextensibility_open
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result type id given here is EmptyType.Id, which matches the empty result that
            ' Execute stores.
            MyBase.New("iblogextensibility", attributes, OfficeIBlogExtensibilityType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            ' Like the other two actions, this one matches on the previous result's type id alone.
            Return (accessor.prev.result.TypeId = OfficeIBlogExtensibilityType.Id)
        End Function

        ''' <summary>
        ''' The seven parsed values go to Open by position, so the order of these lines decides
        ''' which value fills which argument.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Each slot is parsed on its own, and param1 through param7 feed the seven arguments
            ' in turn.
            Dim Account = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim PostID = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim ParentWindow = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim fNewRecord = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim xHTML = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim Title = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim DatePosted = ScriptUtils.ParseAccessorParam(accessor.param7)
            ' If Open throws, the lines below are skipped, so this call leaves both result and
            ' resolved unchanged.
            obj.Open(Account, PostID, ParentWindow, fNewRecord, xHTML, Title, DatePosted)
            ' Any return from Open is discarded and the script gets an empty result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
#Region "action_officedatasourceobject_open"
    ''' <summary>
    ''' This action handles data source objects. It picks between a four-argument and a
    ''' five-argument Open call based on how many parameters the script supplied.
    ''' </summary>
    Public Class action_officedatasourceobject_open
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle ignores the parameter count, so a call with an unexpected count is still
        ''' accepted here and falls through in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            ' Has4Params is tested first. When it holds, the five-argument call is never made.
            If accessor.Has4Params Then
                ' The object is read inside each branch, so nothing is fetched when neither branch
                ' applies.
                Dim obj = accessor.prev.result.Obj
                Dim unnamed_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim unnamed_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim unnamed_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim unnamed_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four parsed slots are passed in slot order. The fifth declared parameter is
                ' not read on this path.
                obj.Open(unnamed_1, unnamed_2, unnamed_3, unnamed_4)
                ' The data source object itself stays the result, so a script can keep using it
                ' after the call.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj
                Dim unnamed_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim unnamed_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim unnamed_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim unnamed_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim unnamed_5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' All five parsed slots go to Open in order. Slot 5 is parsed only in this branch.
                obj.Open(unnamed_1, unnamed_2, unnamed_3, unnamed_4, unnamed_5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If the script supplies neither four nor five parameters, neither branch runs. Open
            ' is not called, resolved keeps its earlier value, and whatever accessor.result
            ' already held is returned. For example, a call with three parameters skips both
            ' branches and returns that earlier value unchanged.
            Return accessor.result
        End Function
    End Class
#End Region
#End Region

End Class
