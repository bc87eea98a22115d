' Lets a script call Follow on an Excel hyperlink object, registered with the engine through a MEF
' export of IElementResolver. InitializeMetadata declares five parameters in call order, all
' accepting any object. CanHandle accepts the call when the previous chain element holds a
' hyperlink. Execute forwards zero to five parsed arguments positionally to that object's Follow
' method, then hands the hyperlink on as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FollowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The declared order NewWindow, AddHistory, ExtraInfo, Method, HeaderInfo is the positional
    ''' order Execute uses, so the first script argument always becomes NewWindow.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        '.Follow{NewWindow:=, AddHistory:=, ExtraInfo:=, Method:=, HeaderInfo:=}
        Dim action_hyperlink_follow As New action_hyperlink_follow(ResolverActionAttributes.None)
        Dim param2 = New ElementResolverParameter("NewWindow", ObjectType.Id)
        action_hyperlink_follow.Add(param2)
        Dim param3 = New ElementResolverParameter("AddHistory", ObjectType.Id)
        action_hyperlink_follow.Add(param3)
        Dim param4 = New ElementResolverParameter("ExtraInfo", ObjectType.Id)
        action_hyperlink_follow.Add(param4)
        Dim param5 = New ElementResolverParameter("Method", ObjectType.Id)
        action_hyperlink_follow.Add(param5)
        Dim param6 = New ElementResolverParameter("HeaderInfo", ObjectType.Id)
        action_hyperlink_follow.Add(param6)
        _actions.Add(action_hyperlink_follow)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Follow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelHyperlinkType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key for this resolver, also returned by TypeId.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.follow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "follow"
        End Get
    End Property

    Public Class action_hyperlink_follow
        Inherits ElementResolverAction

        ''' <summary>
        ''' Ties the action to hyperlink subjects and declares an empty result type.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous result's type id is checked, so any argument count is accepted here,
        ''' and a call with too many arguments fails later by not resolving.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Unlike the workbook form, a call with no arguments is valid here and runs Follow without
        ''' passing any settings. Each other branch parses its arguments with
        ''' ScriptUtils.ParseAccessorParam before the call; for example, three arguments map to
        ''' NewWindow, AddHistory and ExtraInfo. Six or more arguments match no branch, which leaves
        ''' resolved untouched and returns whatever accessor.result already holds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.Has0Params Then

                ' .Follow()
                Dim hyperlink = accessor.prev.result.Obj

                hyperlink.Follow()

                ' Passing the previous result through keeps the hyperlink as the chain value after
                ' it has been followed, even though the declared result type is empty.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                ' .Follow(NewWindow)
                Dim hyperlink = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                hyperlink.Follow(param1)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                ' .Follow(NewWindow, AddHistory)
                Dim hyperlink = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                hyperlink.Follow(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                ' .Follow(NewWindow, AddHistory, ExtraInfo)
                Dim hyperlink = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                hyperlink.Follow(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has4Params Then

                ' .Follow(NewWindow, AddHistory, ExtraInfo, Method)
                Dim hyperlink = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                hyperlink.Follow(param1, param2, param3, param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has5Params Then

                ' .Follow(NewWindow, AddHistory, ExtraInfo, Method, HeaderInfo)
                Dim hyperlink = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                ' The five-argument form is the longest one handled, with HeaderInfo last.
                hyperlink.Follow(param1, param2, param3, param4, param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class
End Class
