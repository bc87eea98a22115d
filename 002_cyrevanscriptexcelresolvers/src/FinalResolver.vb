' Exposes a readable and writable Boolean member named Final on workbook values, exported to MEF
' as an IElementResolver. InitializeMetadata registers one action, which accepts only a preceding
' workbook result. On assignment the action stores the supplied Boolean and keeps the workbook as
' the result. On read it returns the current value wrapped as a BooleanType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FinalResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Chooses between writing and reading from accessor.isSettingValue; both branches set
    ''' resolved.
    ''' </summary>
    Public Class action_workbook_final : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any subject other than a workbook makes CanHandle return False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned Boolean goes through ScriptUtils.UndoubleQuotes before it is
                ' written to the workbook.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.Final = value
                ' Returning the workbook rather than a Boolean means the assignment expression
                ' still yields its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim res = accessor.prev.result.Obj.Final
                ' The read path wraps the current Final value as a BooleanType result.
                accessor.result = BooleanType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_workbook_final(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Final"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.final"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "final"
        End Get
    End Property
End Class
