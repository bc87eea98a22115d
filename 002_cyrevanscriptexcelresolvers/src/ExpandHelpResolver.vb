' Reads or writes the ExpandHelp setting of a smart tag action from a script. One action is
' registered for the smart tag action type, and it declares no parameters. Execute branches on
' accessor.isSettingValue. On a write, it assigns the incoming Boolean to the subject and passes
' the subject on as the result. On a read, it wraps the current value as a Boolean result.
' CanHandle gates both paths on the previous result's type id.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
'''  Returns or sets whether the help of the smart tag action is expanded.
''' </summary>
''' <remarks></remarks>
<Export(GetType(IElementResolver))>
Public Class ExpandHelpResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim smarttagaction_ExpandHelpAction As New action_smarttagaction_expandhelp(000)
        _actions.Add(smarttagaction_ExpandHelpAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ExpandHelp"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.expandhelp"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "expandhelp"
        End Get
    End Property

    Public Class action_smarttagaction_expandhelp
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, BooleanType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Both the read and the write path need accessor.prev.result to be set.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is turned into text first: CStr(True) gives "True". That text goes
                ' through ScriptUtils.UndoubleQuotes and is assigned as a string, leaving any
                ' conversion back to Boolean to the assignment on the subject object.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                Dim obj = accessor.prev.result.Obj
                obj.ExpandHelp = value
                ' After a write, the result is the subject itself rather than the written value,
                ' so further steps keep working on the same smart tag action.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' The read path wraps whatever the subject reports as a Boolean result.
                Dim result = obj.ExpandHelp
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
