' Exposes the task-pane factory's CreateCTP call to the script engine. The resolver is exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action with its
' parameter descriptors, and the resolver names the factory type as subject and the custom task
' pane type as result. At evaluation the action accepts a step only when the preceding step's
' result is a factory. It then calls CreateCTP late-bound on that factory's object and wraps the
' returned pane as this step's result, so later steps chain on the pane.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' 创建任务窗格，返回 ICustomTaskPane
<Export(GetType(IElementResolver))> _
Public Class CreateCTPResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in call order: the ID and the title are string-typed and the parent
        ' window is object-typed.
        Dim action_ictpfactory_createctp As New action_ictpfactory_createctp(ResolverActionAttributes.None)
        Dim action_ictpfactory_createctp_param_CTPAxID As New ElementResolverParameter("CTPAxID", StringType.Id, False)
        action_ictpfactory_createctp.Add(action_ictpfactory_createctp_param_CTPAxID)
        Dim action_ictpfactory_createctp_param_CTPTitle As New ElementResolverParameter("CTPTitle", StringType.Id, False)
        action_ictpfactory_createctp.Add(action_ictpfactory_createctp_param_CTPTitle)
        Dim action_ictpfactory_createctp_param_CTPParentWindow As New ElementResolverParameter("CTPParentWindow", ObjectType.Id, False)
        action_ictpfactory_createctp.Add(action_ictpfactory_createctp_param_CTPParentWindow)
        _actions.Add(action_ictpfactory_createctp)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateCTP"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeICTPFactoryType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCustomTaskPaneType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.createctp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "createctp"
        End Get
    End Property

    ' CreateCTP(ByVal CTPAxID As String, ByVal CTPTitle As String, ByVal CTPParentWindow As Object) As ICustomTaskPane
    Public Class action_ictpfactory_createctp
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("ictpfactory", attributes, OfficeICTPFactoryType.Id, OfficeCustomTaskPaneType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Selection rests only on the previous step's result type; the argument count is not
            ' checked here, so Execute sees whatever count the script supplied.
            If (accessor.prev.result.TypeId = OfficeICTPFactoryType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The argument count picks the overload: two arguments call CreateCTP(id, title), and
            ' three also pass the parent window. Any other count matches neither branch, so
            ' accessor.result is returned as it already stood and resolved is not set by this
            ' method.
            If (accessor.Has2Params) Then
                Dim theICTPFactory As Object = accessor.prev.result.Obj
                Dim theCTPAxID As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim theCTPTitle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' theICTPFactory is typed Object, so this call is bound at run time; a missing
                ' member or unsuitable argument surfaces as an exception here, not at compile
                ' time.
                Dim theResultObj As Object = theICTPFactory.CreateCTP(theCTPAxID, theCTPTitle)
                ' Wrapping with the custom task pane type gives this step's result that TypeId,
                ' which is what a following action's CanHandle compares against.
                accessor.result = OfficeCustomTaskPaneType.Result(theResultObj)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim theICTPFactory As Object = accessor.prev.result.Obj
                Dim theCTPAxID As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim theCTPTitle As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim theCTPParentWindow As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The parsed parent window is passed through as is, with no type check, so it must
                ' be something the factory's three-argument CreateCTP accepts.
                Dim theResultObj As Object = theICTPFactory.CreateCTP(theCTPAxID, theCTPTitle, theCTPParentWindow)
                accessor.result = OfficeCustomTaskPaneType.Result(theResultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function


    End Class


End Class
