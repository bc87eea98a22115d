''' <summary>
''' Lets scripts read or assign a query table's TextFileConsecutiveDelimiter as a boolean element.
''' InitializeMetadata registers a single action, whose CanHandle admits only a previous result
''' typed as an Excel query table. Its Execute branches on isSettingValue, either storing a boolean
''' on that result's object or reading the property back as a boolean result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextFileConsecutiveDelimiterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with 0 as its attributes and added to the inherited _actions list.
        Dim a1 = New action_querytable_textfileconsecutivedelimiter(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileConsecutiveDelimiter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfileconsecutivedelimiter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfileconsecutivedelimiter"
        End Get
    End Property

    Class action_querytable_textfileconsecutivedelimiter
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject id given here is the same query-table id that CanHandle compares
            ' against, and the result id matches ResultTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming boolean is passed through UndoubleQuotes before assignment.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextFileConsecutiveDelimiter = val_2
                ' The result stays the query table itself, so a set can be followed by further
                ' steps on the same table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextFileConsecutiveDelimiter
                ' On read the property value becomes a boolean result, which a later CanHandle
                ' tests by its type id.
                accessor.result = cyrevan.script.common.BooleanType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
