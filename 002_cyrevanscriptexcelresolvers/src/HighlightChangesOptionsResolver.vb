' Lets scripts call the workbook's HighlightChangesOptions method with zero to three optional
' arguments named When, Who and Where. InitializeMetadata builds the one action, attaches the
' three parameter descriptors to it in that order, and only then adds it to _actions. Execute
' picks a branch by how many parameters the accessor carries. It parses each parameter with
' ScriptUtils.ParseAccessorParam, passes them by position, and hands the workbook back as the
' result. The declared result type is EmptyType, and Execute never wraps a return value from the
' call.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HighlightChangesOptionsResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for HighlightChangesOptions methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HighlightChangesOptionsResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_highlightchangesoptions As New action_workbook_highlightchangesoptions(0)
        ' All three descriptors are built the same way and typed as ObjectType. Execute maps
        ' param1 to When, param2 to Who and param3 to Where, so the descriptors are added in that
        ' order.
        Dim param_highlightchangesoptions_workbook_when As New ElementResolverParameter("When", ObjectType.Id, False)
        action_workbook_highlightchangesoptions.Add(param_highlightchangesoptions_workbook_when)

        Dim param_highlightchangesoptions_workbook_who As New ElementResolverParameter("Who", ObjectType.Id, False)
        action_workbook_highlightchangesoptions.Add(param_highlightchangesoptions_workbook_who)

        Dim param_highlightchangesoptions_workbook_where As New ElementResolverParameter("Where", ObjectType.Id, False)
        action_workbook_highlightchangesoptions.Add(param_highlightchangesoptions_workbook_where)

        ' The action is added to _actions only after all three parameters have been attached to
        ' it.
        _actions.Add(action_workbook_highlightchangesoptions)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HighlightChangesOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType is reported because the method is invoked only for its effect; Execute
            ' returns the workbook, not a value produced by the call.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.highlightchangesoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "highlightchangesoptions"
        End Get
    End Property


    '**************************************************************
    '* Class:   HighlightChangesOptionsResolver.action_workbook_highlightchangesoptions
    '* Package: Excel
    '* Comment: Resolver action for resolving HighlightChangesOptions property of workbook.
    '**************************************************************

    Public Class action_workbook_highlightchangesoptions

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares workbook input and EmptyType output, the same pair the resolver's metadata
            ' properties return.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element resolved to a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Branches are tested from zero parameters upward. For example, with two parameters
            ' Has0Params and Has1Params fail, so the call becomes HighlightChangesOptions(when,
            ' who) and Where is not passed at all.
            If accessor.Has0Params Then
                Dim object_ = accessor.prev.result.Obj()
                object_.HighlightChangesOptions()

                ' Every branch returns the workbook itself as the result, so the chain keeps its
                ' subject after the call.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params() Then

                Dim object_ = accessor.prev.result.Obj()
                ' Each argument goes through ParseAccessorParam before it is passed on, and the
                ' parsed values are handed over without further conversion.
                Dim [when] = ScriptUtils.ParseAccessorParam(accessor.param1)

                object_.HighlightChangesOptions([when])
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then

                Dim object_ = accessor.prev.result.Obj()
                Dim [when] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim who = ScriptUtils.ParseAccessorParam(accessor.param2)

                object_.HighlightChangesOptions([when], who)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then

                Dim object_ = accessor.prev.result.Obj()
                Dim [when] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim who = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim where = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' All three arguments are given, in the order When, Who, Where.
                object_.HighlightChangesOptions([when], who, where)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' If the accessor carries more than three parameters, no branch runs: resolved is not
            ' set here and whatever accessor.result already holds is returned.
            Return accessor.result
        End Function

    End Class


End Class
