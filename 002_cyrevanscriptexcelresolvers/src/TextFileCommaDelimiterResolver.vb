''' <summary>
''' Lets scripts read or assign a query table's TextFileCommaDelimiter as a boolean element.
''' InitializeMetadata registers one action, which accepts only a previous result typed as an Excel
''' query table. It then either writes a boolean to that result's object and returns the query
''' table, or reads the property and returns it as a boolean result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextFileCommaDelimiterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_querytable_textfilecommadelimiter(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileCommaDelimiter"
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

    ''' <summary>
    ''' TypeId returns this shared id, so lookups by the class and by an instance see the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfilecommadelimiter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfilecommadelimiter"
        End Get
    End Property

    Class action_querytable_textfilecommadelimiter
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Acceptance turns on the previous result's type id alone; scope, context and resolver
            ' are not consulted.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean from the incoming value is passed through UndoubleQuotes before it
                ' reaches the property.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextFileCommaDelimiter = val_2
                accessor.result = accessor.prev.result
                ' The accessor is marked resolved in both branches, so either path reports that
                ' this action handled the step.
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextFileCommaDelimiter
                ' Reading produces a BooleanType result, so the step's output type matches
                ' ResultTypeIds.
                accessor.result = cyrevan.script.common.BooleanType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
