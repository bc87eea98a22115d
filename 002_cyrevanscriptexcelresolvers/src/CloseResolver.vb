' Maps a script Close step onto the Close method of an Excel window, workbook or workbooks
' collection. InitializeMetadata registers three actions, each guarded by CanHandle on the type of
' the previous element's result, and the window and workbook actions declare SaveChanges, Filename
' and RouteWorkbook parameters. Execute reads the live object from accessor.prev.result.Obj, calls
' Close late-bound with the parsed parameters, stores a result in the accessor and sets resolved.
' A window close yields a boolean, a workbook close passes the workbook result through, and a
' workbooks close yields an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CloseResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_window_close(ResolverActionAttributes.None)
        ' The declared order matters: Execute passes param1, param2 and param3 positionally, so
        ' they line up with SaveChanges, Filename and RouteWorkbook in that order.
        action1.Add(New ElementResolverParameter("SaveChanges", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Filename", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("RouteWorkbook", ObjectType.Id, False))
        _actions.Add(action1)
        Dim action2 As New action_workbook_close(ResolverActionAttributes.None)
        action2.Add(New ElementResolverParameter("SaveChanges", ObjectType.Id, False))
        action2.Add(New ElementResolverParameter("Filename", ObjectType.Id, False))
        action2.Add(New ElementResolverParameter("RouteWorkbook", ObjectType.Id, False))
        _actions.Add(action2)
        ' No parameters are declared for this action, and its Execute calls Close with none.
        Dim action3 As New action_workbooks_close(ResolverActionAttributes.None)
        _actions.Add(action3)
    End Sub

    Public Class action_window_close
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Selected only when the previous element produced a window; an exact type id match is the
        ''' only check.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Picks the Close call by parameter count, from zero up to three; for example, two
        ''' supplied params are parsed and passed as Close(param1, param2). If none of the count
        ''' checks is true, no branch runs, resolved is not set here and the accessor's existing
        ''' result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim result As Object = subject.Close()
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before the call,
                ' so Close receives the parsed values rather than the accessor's raw params.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = subject.Close(param1)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = subject.Close(param1, param2)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result As Object = subject.Close(param1, param2, param3)
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_workbook_close
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Uses the same parameter-count dispatch as the window action, but the return value of
        ''' Close is discarded.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim subject As Object = accessor.prev.result.Obj
                subject.Close()
                ' The previous element's result is reused as this step's result, so the accessor
                ' yields the same workbook element that was closed rather than a new value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.Close(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.Close(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.Close(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_workbooks_close
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Calls Close with no arguments whatever parameters were supplied, then records an empty
        ''' result and marks the step resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            subject.Close()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#Region " Metadata "

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Close"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated list of the subject types the three actions accept; keep it in step with the
    ''' CanHandle checks when adding or removing an action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id & "," & ExcelWorkbookType.Id & "," & ExcelWorkbooksType.Id
        End Get
    End Property

    ''' <summary>
    ''' Boolean comes from the window action and Empty from the two workbook actions, as declared in
    ''' their constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id & "," & EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.close"
        End Get
    End Property

    ''' <summary>
    ''' Instances report the shared Id, so the type id and Id cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CloseResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "close"
        End Get
    End Property

#End Region

End Class
