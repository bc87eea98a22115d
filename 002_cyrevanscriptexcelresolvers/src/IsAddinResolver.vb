' Exposes the workbook IsAddin property to scripts for both reading and writing, through a
' resolver that MEF discovers by its IElementResolver export. The single action applies only when
' the preceding result is a workbook. A read wraps the property as a boolean result. An assignment
' writes the property and hands the workbook itself back as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsAddinResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_workbook_isaddin(ResolverActionAttributes.NONE)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsAddin"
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

    ''' <summary>
    ''' Shared id string, also returned by TypeId, so the same key is available with or without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.isaddin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isaddin"
        End Get
    End Property

    Public Class action_workbook_isaddin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The assignment path takes the incoming value from accessor.value.BooleanVal and
            ' passes it through ScriptUtils.UndoubleQuotes before storing it on the workbook.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim x = accessor.prev.result.Obj
                x.IsAddin = value
                ' The result stays the workbook rather than a boolean, so a chain that continues
                ' after the assignment still works on the same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim value = x.IsAddin
                ' The read path wraps the current IsAddin value with BooleanType.Result, so later
                ' steps see a boolean type id.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
