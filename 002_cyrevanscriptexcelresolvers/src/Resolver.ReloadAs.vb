' Turns the ReloadAs method of an Excel workbook into a script element that takes one encoding
' argument. InitializeMetadata registers a single action with that parameter. CanHandle accepts
' the accessor only when the previous element produced a workbook. Execute calls ReloadAs on that
' workbook by late binding. Unlike the workbook actions that pass the workbook along, this one
' always yields an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class ReloadAsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_workbook_reloadas(0)

        ' Encoding is typed with the Office encoding type id, which is why cyrevan.script.office
        ' is imported.
        Dim param1 As New ElementResolverParameter("Encoding", OfficeMsoEncodingType.Id, False)
        action1.Add(param1)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ReloadAs"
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
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.reloadas"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "reloadas"
        End Get
    End Property

    Public Class action_workbook_reloadas
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Only param1 is read, and Execute does not check the argument count, so the parsed
            ' value of param1 is passed whatever number of arguments the accessor holds.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj.ReloadAs(param1)

            ' The result is the empty value regardless of what ReloadAs returned, matching
            ' EmptyType in ResultTypeIds; the following element therefore does not receive the
            ' workbook from this one.
            accessor.result = EmptyType.Result
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
