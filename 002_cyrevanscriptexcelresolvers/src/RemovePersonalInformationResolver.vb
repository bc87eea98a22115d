' Lets scripts read or assign the RemovePersonalInformation flag of a workbook through a single
' MEF-exported resolver action. CanHandle accepts a previous result of workbook type. Execute uses
' accessor.isSettingValue to tell an assignment from a read. An assignment writes the flag and
' keeps the workbook as the chain's value, while a read wraps the flag in a Boolean result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemovePersonalInformationResolver
    Inherits AbstractExcelResolver

    'workbook.removepersonalinformation = bool
    Public Class action_workbook_removepersonalinformation
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, _
                         ExcelWorkbookType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The workbook type id is the only test; neither the parameters nor the value being
            ' assigned are inspected here.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value's Boolean text is passed through ScriptUtils.UndoubleQuotes, and the
                ' resulting String is what the workbook property receives.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.RemovePersonalInformation = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim v = o.RemovePersonalInformation
                ' Read access produces a Boolean result, in line with the Boolean type id given to
                ' the base constructor and reported by ResultTypeIds.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 As New action_workbook_removepersonalinformation(CType(0, ResolverActionAttributes))
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemovePersonalInformation"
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
            Return "excel.removepersonalinformation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removepersonalinformation"
        End Get
    End Property

End Class
