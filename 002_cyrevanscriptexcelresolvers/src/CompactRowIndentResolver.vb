' Exposes CompactRowIndent on pivot tables as an integer that can be read or assigned. It follows
' the same single-action layout as the compact layout header resolvers, but its values are typed
' as Integer on both the subject action and ResultTypeIds. CanHandle requires the pivot table type
' id on the previous result. Execute writes or reads the indent on that result's Obj.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CompactRowIndentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable = New action_pivottable_compactrowindent(ResolverActionAttributes.None)
        _actions.Add(action_pivottable)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CompactRowIndent"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.compactrowindent"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "compactrowindent"
        End Get
    End Property

    ''' <summary>
    ''' Declares IntegerType as its result, so reads come back as integers rather than strings.
    ''' </summary>
    Public Class action_pivottable_compactrowindent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment path: the value is taken through IntegerVal rather than StrVal, then
                ' passed through UndoubleQuotes before it is written to the pivot table.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim pivottable = accessor.prev.result.Obj
                pivottable.CompactRowIndent = v
                ' After an assignment the accessor's result stays the pivot table, so it carries
                ' the pivot table type id instead of Integer.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivottable = accessor.prev.result.Obj
                Dim val = pivottable.CompactRowIndent
                ' A read wraps the indent as an Integer result, replacing the pivot table as the
                ' current value.
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
