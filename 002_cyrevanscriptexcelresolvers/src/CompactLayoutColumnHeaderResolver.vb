' Exposes CompactLayoutColumnHeader on pivot tables as a string that scripts can read or assign.
' InitializeMetadata registers a single action. Its CanHandle accepts only a previous result
' carrying the pivot table type id. Execute either writes the script value to the pivot table's
' CompactLayoutColumnHeader or reads the current text back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CompactLayoutColumnHeaderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable = New action_pivottable_compactlayoutcolumnheader(ResolverActionAttributes.None)
        _actions.Add(action_pivottable)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CompactLayoutColumnHeader"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared Overloads ReadOnly Property Id As String
        Get
            Return "excel.compactlayoutcolumnheader"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "compactlayoutcolumnheader"
        End Get
    End Property

    ''' <summary>
    ''' Sole action of this resolver; it is keyed to the pivot table type for its subject and to
    ''' String for its result.
    ''' </summary>
    Public Class action_pivottable_compactlayoutcolumnheader
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Assignment path: the value's string form is passed through UndoubleQuotes and stored
            ' on the pivot table.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim pivottable = accessor.prev.result.Obj
                pivottable.CompactLayoutColumnHeader = v
                ' A set hands back the pivot table itself, so the accessor's result keeps the
                ' pivot table type id rather than String.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivottable = accessor.prev.result.Obj
                Dim val = pivottable.CompactLayoutColumnHeader
                ' A read wraps the header text as a String result, which replaces the pivot table
                ' as the accessor's current value.
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
