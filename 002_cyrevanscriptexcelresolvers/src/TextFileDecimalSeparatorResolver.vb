''' <summary>
''' Lets scripts read or assign a query table's TextFileDecimalSeparator as a string element.
''' InitializeMetadata registers one action, which accepts only a previous result typed as an Excel
''' query table. It then either writes a string to that result's object and hands the query table
''' on, or reads the property and returns it as a string result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextFileDecimalSeparatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_querytable_textfiledecimalseparator(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileDecimalSeparator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is a string, so a read produces a StringType result rather than the
            ' query table.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfiledecimalseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfiledecimalseparator"
        End Get
    End Property

    Class action_querytable_textfiledecimalseparator
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For instance, a query-table result returns True here, while an application or
            ' workbook result returns False.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken as a string through StrVal and passed through
                ' UndoubleQuotes before it is stored.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextFileDecimalSeparator = val_2
                ' Returning the previous result keeps the query table as the chain's current value
                ' after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextFileDecimalSeparator
                ' On read, the property is wrapped as a string result carrying StringType.Id.
                accessor.result = cyrevan.script.common.StringType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
