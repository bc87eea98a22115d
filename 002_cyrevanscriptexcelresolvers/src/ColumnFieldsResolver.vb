Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves ColumnFields on a pivot table. With no argument it reads the whole collection, and
''' with one argument it reads a single field.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ColumnFieldsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the single action this resolver offers and appends it to _actions, with no action
    ''' attributes supplied.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_pivottable_columnfields As New action_pivottable_columnfields(Nothing)
        ' The one Index parameter declared here matches the one-argument branch in Execute.
        Dim param As New ElementResolverParameter("Index", cyrevan.script.common.ObjectType.Id, False)
        action_pivottable_columnfields.Add(param)
        _actions.Add(action_pivottable_columnfields)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ColumnFields"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The pivot-table subject type declared here is the same type that CanHandle checks
            ' for on the previous accessor.
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.columnfields"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance TypeId and the class-level Id always agree.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "columnfields"
        End Get
    End Property
    Public Class action_pivottable_columnfields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the "pivottable" label, the pivot-table subject type and the generic object
            ' result type, matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, cyrevan.script.common.ObjectType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Accepts only when the preceding accessor's result is a pivot table; any other result
            ' type returns False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False

        End Function
        ''' <summary>
        ''' Read only: there is no isSettingValue branch. Both forms wrap the value as the
        ''' generic ObjectType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' When the accessor has neither zero nor one parameter, no branch runs: resolved is
            ' left unset and whatever is already in accessor.result is returned.
            If accessor.Has0Params Then
                Dim prev_obj = accessor.prev.result.Obj
                ' Reads the whole collection from the pivot table object carried by the previous
                ' accessor.
                Dim obj = prev_obj.ColumnFields
                accessor.result = cyrevan.script.common.ObjectType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prev_obj = accessor.prev.result.Obj
                ' The raw Index argument is parsed first, and the parsed value is used as the
                ' indexer on ColumnFields.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = prev_obj.ColumnFields(param1)
                accessor.result = cyrevan.script.common.ObjectType.Result(obj)
                accessor.resolved = True
            End If
            ' Callers get the wrapped value here, and can also check accessor.resolved to see
            ' whether either branch ran.
            Return accessor.result

        End Function
    End Class
End Class
