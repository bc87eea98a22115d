''' <summary>
''' Lets scripts read or assign a query table's TextFileColumnDataTypes as an untyped object
''' element. InitializeMetadata registers one action, which accepts only a previous result typed as
''' an Excel query table. Its Execute stores the script value on that result's object, or reads the
''' property back wrapped as an object result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextFileColumnDataTypesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' 0 is passed as the action's attributes, and the action is appended to the inherited
        ' _actions list.
        Dim a1 = New action_querytable_textfilecolumndatatypes(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileColumnDataTypes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfilecolumndatatypes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfilecolumndatatypes"
        End Get
    End Property

    Class action_querytable_textfilecolumndatatypes
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the query-table type id qualifies; a result of any other type, such as a
            ' string, yields False.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken through AnyVal rather than a typed accessor such as
                ' BooleanVal or StrVal, then passed through UndoubleQuotes and assigned.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextFileColumnDataTypes = val_2
                ' After assignment the query-table result is handed on unchanged, so chaining
                ' continues on the query table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextFileColumnDataTypes
                ' A read is wrapped with ObjectType, matching ResultTypeIds.
                accessor.result = cyrevan.script.common.ObjectType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
