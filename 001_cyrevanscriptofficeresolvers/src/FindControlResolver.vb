' Lets scripts call FindControl on a command bar or on a command bars collection and get back a
' command bar control result. Each subject type has its own action, selected by matching the
' previous accessor step's result type id, and each action declares its parameters in
' InitializeMetadata. At run time Execute branches on the script's argument count, parses each
' argument with ScriptUtils.ParseAccessorParam and forwards them positionally to a late-bound
' FindControl call. The command bar action forwards up to five arguments and the command bars
' action up to four, mirroring the parameter lists registered for them.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIABuiltinTypes = cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class FindControlResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Parameters are added in the same positional order in which Execute forwards them: Type,
        ' Id, Tag, Visible, Recursive. All share the ObjectType id, and the runtime value comes
        ' from ParseAccessorParam in Execute.
        Dim a01 As New action_commandbar_findcontrol(ResolverActionAttributes.None)
        Dim p01 As New ElementResolverParameter("Type", UIABuiltinTypes.ObjectType.Id, False)
        a01.Add(p01)
        Dim p02 As New ElementResolverParameter("Id", UIABuiltinTypes.ObjectType.Id, False)
        a01.Add(p02)
        Dim p03 As New ElementResolverParameter("Tag", UIABuiltinTypes.ObjectType.Id, False)
        a01.Add(p03)
        Dim p04 As New ElementResolverParameter("Visible", UIABuiltinTypes.ObjectType.Id, False)
        a01.Add(p04)
        ' Recursive is registered only for the single command bar action; the collection action
        ' below stops at Visible.
        Dim p05 As New ElementResolverParameter("Recursive", UIABuiltinTypes.ObjectType.Id, False)
        a01.Add(p05)
        _actions.Add(a01)

        ' Uses the same layout for the command bars subject, but with four parameters, matching
        ' the four-argument ceiling in its Execute.
        Dim a02 As New action_commandbars_findcontrol(ResolverActionAttributes.None)
        Dim b01 As New ElementResolverParameter("Type", UIABuiltinTypes.ObjectType.Id, False)
        a02.Add(b01)
        Dim b02 As New ElementResolverParameter("Id", UIABuiltinTypes.ObjectType.Id, False)
        a02.Add(b02)
        Dim b03 As New ElementResolverParameter("Tag", UIABuiltinTypes.ObjectType.Id, False)
        a02.Add(b03)
        Dim b04 As New ElementResolverParameter("Visible", UIABuiltinTypes.ObjectType.Id, False)
        a02.Add(b04)
        _actions.Add(a02)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "FindControl"
        End Get
    End Property

    ''' <summary>
    ''' Lists two subjects, comma-separated. They share one result type, so both actions produce the
    ''' same kind of control result.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id & "," & OfficeCommandBarsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCommandBarControlType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.findcontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "findcontrol"
        End Get
    End Property

    Class action_commandbar_findcontrol
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, OfficeCommandBarControlType.Id)
        End Sub
        ''' <summary>
        ''' Selected only when the previous step yielded a single command bar, compared by type id
        ''' string.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' At most one branch runs, chosen by the argument count the accessor reports and tested
        ''' from zero upward. For example, a script call with two arguments lands in Has2Params,
        ''' parses param1 and param2, and calls FindControl with them in the Type and Id positions.
        ''' Tag, Visible and Recursive are left unsupplied.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim co As Object = accessor.prev.result.Obj
                ' Without parentheses, the late-bound member is still invoked, here with no
                ' arguments.
                Dim fi As Object = co.FindControl
                accessor.result = OfficeCommandBarControlType.Result(fi)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim co As Object = accessor.prev.result.Obj
                ' Each argument is parsed from its accessor form and then forwarded as is, without
                ' being compared to the declared parameter's type id.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim co1 As Object = co.FindControl(p1)
                ' Whatever FindControl returns is wrapped as a command bar control result.
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim co1 As Object = co.FindControl(p1, p2)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim co1 As Object = co.FindControl(p1, p2, p3)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim co1 As Object = co.FindControl(p1, p2, p3, p4)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim co1 As Object = co.FindControl(p1, p2, p3, p4, p5)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            End If
            ' When the argument count matches no branch, no call is made and accessor.result is
            ' returned as it was, with resolved left untouched.
            Return accessor.result
        End Function
    End Class


    Class action_commandbars_findcontrol
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, OfficeCommandBarControlType.Id)
        End Sub
        ''' <summary>
        ''' Selected only for a command bars collection result; the single command bar action
        ''' handles the other subject.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Mirrors the command bar Execute branch for branch, but has no five-argument case, so a
        ''' call with five arguments matches none of the branches.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim fi As Object = co.FindControl
                accessor.result = OfficeCommandBarControlType.Result(fi)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim co1 As Object = co.FindControl(p1)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim co1 As Object = co.FindControl(p1, p2)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim co1 As Object = co.FindControl(p1, p2, p3)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim co1 As Object = co.FindControl(p1, p2, p3, p4)
                accessor.result = OfficeCommandBarControlType.Result(co1)
                accessor.resolved = True
            End If
            ' As with the command bar action, an unmatched count returns the existing result
            ' without setting resolved.
            Return accessor.result
        End Function
    End Class

End Class
