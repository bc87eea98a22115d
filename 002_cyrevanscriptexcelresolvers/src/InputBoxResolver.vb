' Adds an InputBox call to the script language, applied to an Excel application value produced by
' the preceding element. InputBoxResolver describes the call through its name, subject and result
' type ids and image key, and registers one action whose metadata lists the eight InputBox
' arguments. When a script reaches the element, the action's CanHandle checks that the previous
' result is an Excel application. Execute then parses the supplied arguments, calls InputBox on
' that application and stores the returned value on the accessor as an object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a MEF
''' composition container that imports that contract will pick it up.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class InputBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The order of the Add calls below should stay aligned with the positional arguments Execute
    ''' passes to InputBox (Prompt, Title, Default, Left, Top, HelpFile, HelpContextID, Type), so
    ''' each declared name describes what the matching paramN actually feeds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_application_inputbox( _
            ResolverActionAttributes.Functional)
        ' Prompt is declared with the string type id and the other seven with the generic object
        ' type id; all eight are created with the same False flag.
        Dim param = New ElementResolverParameter("Prompt", StringType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Title", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Default", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Left", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Top", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("HelpFile", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("HelpContextID", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Type", ObjectType.Id, False)
        action.Add(param)
        ' This resolver adds one action to _actions, the action_application_inputbox defined
        ' below.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "InputBox"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver's type id without an instance, and
    ''' TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.inputbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "inputbox"
        End Get
    End Property

    ''' <summary>
    ''' Runs InputBox for the resolver. Its base constructor receives the Excel application type id
    ''' as subject and the object type id as result, which mirrors the resolver's SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Public Class action_application_inputbox
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle( _
            ByVal resolver As IElementResolver, ByVal scope As Scope, _
            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Accepts the element only when the preceding element resolved to an Excel
            ' application. Execute relies on this because it calls InputBox on prev.result.Obj
            ' without checking again.
            Return accessor.prev.result.TypeId = ExcelApplicationType.Id
        End Function

        Public Overrides Function Execute( _
            ByVal resolver As IElementResolver, ByVal scope As Scope, _
            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The checks run from one to eight arguments and the first that passes decides. Each
            ' branch parses exactly that many params and forwards them by position. For example, a
            ' call with three arguments passes prompt, title and default and leaves Left through
            ' Type unsupplied to InputBox. If no check passes, nothing is called, resolved is left
            ' untouched and the accessor's existing result is returned.
            If accessor.Has1Params Then
                Dim app = accessor.prev.result.Obj
                ' Every raw parameter goes through ParseAccessorParam before it is handed to
                ' InputBox, the same way in every branch.
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim obj = app.InputBox(prompt)
                ' Whatever InputBox returns is wrapped as an object-typed result, matching
                ' ResultTypeIds, and resolved is set so the element counts as handled.
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim obj = app.InputBox(prompt, title)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim obj = app.InputBox(prompt, title, dflt)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim left = ParseAccessorParam(accessor.param4)
                Dim obj = app.InputBox(prompt, title, dflt, left)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim left = ParseAccessorParam(accessor.param4)
                Dim top = ParseAccessorParam(accessor.param5)
                Dim obj = app.InputBox(prompt, title, dflt, left, top)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim left = ParseAccessorParam(accessor.param4)
                Dim top = ParseAccessorParam(accessor.param5)
                Dim helpfile = ParseAccessorParam(accessor.param6)
                Dim obj = app.InputBox(prompt, title, dflt, left, top, helpfile)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim left = ParseAccessorParam(accessor.param4)
                Dim top = ParseAccessorParam(accessor.param5)
                Dim helpfile = ParseAccessorParam(accessor.param6)
                Dim helpcontext = ParseAccessorParam(accessor.param7)
                Dim obj = app.InputBox(prompt, title, dflt, left, top, helpfile, helpcontext)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim app = accessor.prev.result.Obj
                Dim prompt = ParseAccessorParam(accessor.param1)
                Dim title = ParseAccessorParam(accessor.param2)
                Dim dflt = ParseAccessorParam(accessor.param3)
                Dim left = ParseAccessorParam(accessor.param4)
                Dim top = ParseAccessorParam(accessor.param5)
                Dim helpfile = ParseAccessorParam(accessor.param6)
                Dim helpcontext = ParseAccessorParam(accessor.param7)
                Dim [type] = ParseAccessorParam(accessor.param8)
                Dim obj = app.InputBox(prompt, title, dflt, left, top, helpfile, helpcontext, [type])
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True
            End If

            ' The value returned is the same one stored on accessor.result, so a caller can read
            ' either.
            Return accessor.result
        End Function
    End Class

End Class
