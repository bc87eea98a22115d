' Exposes Replace on TextRange2 values to the script engine. The class is exported through MEF as
' an IElementResolver, and InitializeMetadata registers a single action with five parameter
' descriptors. The properties report the name and the subject and result type Ids that the engine
' matches against. At run time the nested action's CanHandle accepts a step whose preceding result
' is a TextRange2. Its Execute forwards three, four or five parsed arguments to Replace on that
' object and wraps the returned value as a new TextRange2 result, so further steps can chain on
' it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ReplaceResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        '-------------------------------------------------
        '现在以_actions中添加所有的属性支持
        Dim a0 As New action_textrange2_replace(0)
        ' Descriptors are added in the same order that Execute passes arguments to Replace: find
        ' text, replacement text, an unnamed Object slot, then the two tri-state flags.
        Dim p0 = New ElementResolverParameter("FindWhat", StringType.Id, False)
        a0.Add(p0)
        Dim p1 = New ElementResolverParameter("ReplaceWhat", StringType.Id, False)
        a0.Add(p1)
        Dim p2 = New ElementResolverParameter("", ObjectType.Id, False)
        a0.Add(p2)
        Dim p3 = New ElementResolverParameter("MatchCase", OfficeMsoTriStateType.Id, False)
        a0.Add(p3)
        Dim p4 = New ElementResolverParameter("WholeWords", OfficeMsoTriStateType.Id, False)
        a0.Add(p4)
        _actions.Add(a0)
    End Sub

    Overrides ReadOnly Property Name() As String
        Get
            Return "Replace"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.replace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "replace"
        End Get
    End Property

    '------------------------------------------------------------------------------------------
    '以下添加所有对活动模板上的action的支持。
    Public Class action_textrange2_replace
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the value produced by the previous step carries the
        ''' TextRange2 type Id; the parameters, scope and context are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The argument-count checks are tried in the order three, four, five, and the first
            ' that reports true decides how many values go to Replace. If none does, neither
            ' result nor resolved is set here, and whatever accessor.result already held is
            ' returned.
            If accessor.Has3Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim res = subject.Replace(p0, p1, p2)
                ' The returned range is wrapped as a TextRange2 result, matching ResultTypeIds, so
                ' a following step can again resolve against it.
                accessor.result = OfficeTextRange2Type.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim res = subject.Replace(p0, p1, p2, p3)
                accessor.result = OfficeTextRange2Type.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim res = subject.Replace(p0, p1, p2, p3, p4)
                accessor.result = OfficeTextRange2Type.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
