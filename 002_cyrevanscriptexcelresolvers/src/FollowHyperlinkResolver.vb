' Exposes the workbook FollowHyperlink call to the script engine as a resolver exported through
' MEF under IElementResolver. InitializeMetadata registers one action with seven named parameters
' in call order, and the name, subject, result and id properties describe the resolver to the
' engine. When the previous element in a chain holds a workbook, CanHandle accepts the call.
' Execute then forwards one to seven parsed arguments to that workbook's FollowHyperlink and
' passes the workbook on as the result. Arguments are positional, so a script cannot supply a
' later argument without also giving the earlier ones.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FollowHyperlinkResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares the parameters in the same order Execute passes them, so the list order is the
    ''' positional mapping. Address is typed as a string and every other parameter accepts any
    ''' object. Reordering or inserting entries here without changing Execute to match would
    ''' describe the call wrongly.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        '.FollowHyperlink{Address:='', SubAddress:='', NewWindow:=, AddHistory:=, ExtraInfo:=, Method:=, HeaderInfo:=}
        Dim action_workbook_followhyperlink As New action_workbook_followhyperlink(ResolverActionAttributes.None)
        Dim param1 = New ElementResolverParameter("Address", StringType.Id)
        action_workbook_followhyperlink.Add(param1)
        Dim param2 = New ElementResolverParameter("SubAddress", ObjectType.Id)
        action_workbook_followhyperlink.Add(param2)
        Dim param3 = New ElementResolverParameter("NewWindow", ObjectType.Id)
        action_workbook_followhyperlink.Add(param3)
        Dim param4 = New ElementResolverParameter("AddHistory", ObjectType.Id)
        action_workbook_followhyperlink.Add(param4)
        Dim param5 = New ElementResolverParameter("ExtraInfo", ObjectType.Id)
        action_workbook_followhyperlink.Add(param5)
        Dim param6 = New ElementResolverParameter("Method", ObjectType.Id)
        action_workbook_followhyperlink.Add(param6)
        Dim param7 = New ElementResolverParameter("HeaderInfo", ObjectType.Id)
        action_workbook_followhyperlink.Add(param7)
        ' Adding the action to the inherited _actions list is what makes it available through this
        ' resolver.
        _actions.Add(action_workbook_followhyperlink)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "FollowHyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base Id with this resolver's own key, and TypeId returns the same value so
    ''' shared and instance lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.followhyperlink"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "followhyperlink"
        End Get
    End Property

    ''' <summary>
    ''' Action bound to a workbook subject: the constructor passes ExcelWorkbookType as the subject
    ''' type and EmptyType as the declared result type.
    ''' </summary>
    Public Class action_workbook_followhyperlink
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call purely on the type id of the previous chain result and never looks at
        ''' the arguments, so a call with zero or more than seven arguments is still accepted here
        ''' and only fails to resolve in Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Picks the branch whose HasNParams matches the argument count, parses each raw argument
        ''' with ScriptUtils.ParseAccessorParam, and calls FollowHyperlink on the object held by the
        ''' previous result. For example, two arguments take the Has2Params branch and become
        ''' Address and SubAddress, and the other five are not passed. With zero or more than seven
        ''' arguments no branch runs, resolved keeps its earlier value and the existing
        ''' accessor.result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.Has1Params Then

                ' .FollowHyperlink(Address)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                workbook.FollowHyperlink(param1)

                ' The result is the previous result itself rather than an empty value, so a member
                ' chained after FollowHyperlink still acts on the same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                ' .FollowHyperlink(Address, SubAddress)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                workbook.FollowHyperlink(param1, param2)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                ' .FollowHyperlink(Address, SubAddress, NewWindow)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                workbook.FollowHyperlink(param1, param2, param3)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has4Params Then

                ' .FollowHyperlink(Address, SubAddress, NewWindow, AddHistory)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                workbook.FollowHyperlink(param1, param2, param3, param4)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has5Params Then

                ' .FollowHyperlink(Address, SubAddress, NewWindow, AddHistory, ExtraInfo)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                workbook.FollowHyperlink(param1, param2, param3, param4, param5)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has6Params Then

                ' .FollowHyperlink(Address, SubAddress, NewWindow, AddHistory, ExtraInfo, Method)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                workbook.FollowHyperlink(param1, param2, param3, param4, param5, param6)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has7Params Then

                ' .FollowHyperlink(Address, SubAddress, NewWindow, AddHistory, ExtraInfo, Method, HeaderInfo)
                Dim workbook = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' The seven-argument form is the longest one handled; an eighth argument falls
                ' through every branch.
                workbook.FollowHyperlink(param1, param2, param3, param4, param5, param6, param7)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class
End Class
