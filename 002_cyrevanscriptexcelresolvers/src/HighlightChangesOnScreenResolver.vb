' Makes the workbook's HighlightChangesOnScreen flag readable and assignable from scripts.
' InitializeMetadata registers a single nested action. That action is selected when the previous
' element in the chain resolved to a workbook. Its Execute writes the supplied Boolean to the
' workbook, or reads the flag and wraps it as a Boolean. The resolver's metadata lists the
' workbook as the only subject type and Boolean as the only result type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HighlightChangesOnScreenResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for HighlightChangesOnScreen methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HighlightChangesOnScreenResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action, tied to the workbook subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_highlightchangesonscreen As New action_workbook_highlightchangesonscreen(0)
        _actions.Add(action_workbook_highlightchangesonscreen)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HighlightChangesOnScreen"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.highlightchangesonscreen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "highlightchangesonscreen"
        End Get
    End Property


    '**************************************************************
    '* Class:   HighlightChangesOnScreenResolver.action_workbook_highlightchangesonscreen
    '* Package: Excel
    '* Comment: Resolver action for resolving HighlightChangesOnScreen property of workbook.
    '**************************************************************

    Public Class action_workbook_highlightchangesonscreen

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The element name "workbook" and the Boolean output mirror SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element produced a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Assignment path: the value is taken as BooleanVal and cleaned by
            ' ScriptUtils.UndoubleQuotes before it is written to the workbook.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.HighlightChangesOnScreen = value

                ' An assignment yields the workbook itself as the result, so later steps in the
                ' chain still address the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                ' Read path: takes the flag from the workbook object.
                Dim value = object_.HighlightChangesOnScreen

                ' Wraps the flag as a Boolean result, matching the declared output type.
                accessor.result = BooleanType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class
