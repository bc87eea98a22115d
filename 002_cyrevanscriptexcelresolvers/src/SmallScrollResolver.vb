' Registers a script element that scrolls a pane or window object by calling its SmallScroll
' member with up to four positional arguments. InitializeMetadata builds two actions, one for
' ExcelPaneType subjects and one for ExcelWindowType subjects, and adds both to the inherited
' _actions list. Each action declares the same four parameters. When an element is resolved, an
' action's CanHandle checks the type id of the previous element's result. Its Execute then takes
' that result's object, parses the supplied arguments, calls SmallScroll, and stores the wrapped
' return value on the accessor with resolved set. The class is exported through MEF as an
' IElementResolver, and its Name, Id and type-id properties describe it to whatever imports that
' export.
Imports cyrevan.script.excel.domain
Imports cyrevan.script.common
Imports cyrevan.core.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class SmallScrollResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are declared in the same order that Execute reads param1 to param4, so each
    ''' declared name lines up with its position in the SmallScroll call. Reordering either side
    ''' would mislabel the arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_pane_smallscroll As New action_pane_smallscroll(0)
        action_pane_smallscroll.Add(New ElementResolverParameter("Down", ObjectType.Id, False))
        action_pane_smallscroll.Add(New ElementResolverParameter("Up", ObjectType.Id, False))
        action_pane_smallscroll.Add(New ElementResolverParameter("ToRight", ObjectType.Id, False))
        action_pane_smallscroll.Add(New ElementResolverParameter("ToLeft", ObjectType.Id, False))
        _actions.Add(action_pane_smallscroll)


        ' The window action repeats the pane action's parameter list, so pane and window subjects
        ' accept the same argument shapes.
        Dim action_window_smallscroll As New action_window_smallscroll(0)
        action_window_smallscroll.Add(New ElementResolverParameter("Down", ObjectType.Id, False))
        action_window_smallscroll.Add(New ElementResolverParameter("Up", ObjectType.Id, False))
        action_window_smallscroll.Add(New ElementResolverParameter("ToRight", ObjectType.Id, False))
        action_window_smallscroll.Add(New ElementResolverParameter("ToLeft", ObjectType.Id, False))
        _actions.Add(action_window_smallscroll)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmallScroll"
        End Get
    End Property

    ''' <summary>
    ''' This is a comma-separated pair of subject type ids that matches the two actions registered
    ''' above. Supporting another subject type means extending both this list and
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smallscroll"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so instance-level and type-level lookups yield the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smallscroll"
        End Get
    End Property



#Region "ACTIONS"

    Class action_pane_smallscroll
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here match the type test in CanHandle and the
            ' ObjectType wrapping in Execute.
            MyBase.New("pane", attributes, ExcelPaneType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a pane is accepted. Window results are left to the
            ' window action.
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches are tried in order and choose the SmallScroll overload by argument count,
            ' passing values by position. With three arguments, for example, param1 to param3
            ' become Down, Up and ToRight, and ToLeft is not passed. If none of the Has*Params
            ' checks holds, no branch runs, resolved is not set here, and whatever accessor.result
            ' already held is returned.
            If accessor.Has0Params Then
                Dim Subject = accessor.prev.result.Obj
                ' The call is made on whatever object the previous element produced, so that
                ' object must expose a SmallScroll member taking these arguments.
                Dim ReturnValue = Subject.SmallScroll()
                ' Wrapping the return value as an ObjectType result lets later elements chain on
                ' it. Setting resolved marks the accessor as handled.
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim Subject = accessor.prev.result.Obj
                ' Each script argument is converted by ScriptUtils.ParseAccessorParam before it
                ' reaches SmallScroll.
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ReturnValue = Subject.SmallScroll(Down)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ReturnValue = Subject.SmallScroll(Down, Up)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ReturnValue = Subject.SmallScroll(Down, Up, ToRight)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ToLeft = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ReturnValue = Subject.SmallScroll(Down, Up, ToRight, ToLeft)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This action follows the same flow as the pane action but is bound to window subjects.
    ''' </summary>
    Class action_window_smallscroll
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The dispatch by argument count is identical to the pane action's. Keep the two in
            ' step so pane and window scripts accept the same arguments.
            If accessor.Has0Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim ReturnValue = Subject.SmallScroll()
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ReturnValue = Subject.SmallScroll(Down)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ReturnValue = Subject.SmallScroll(Down, Up)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ReturnValue = Subject.SmallScroll(Down, Up, ToRight)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim Subject = accessor.prev.result.Obj
                Dim Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ToLeft = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ReturnValue = Subject.SmallScroll(Down, Up, ToRight, ToLeft)
                accessor.result = ObjectType.Result(ReturnValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


#End Region

End Class
