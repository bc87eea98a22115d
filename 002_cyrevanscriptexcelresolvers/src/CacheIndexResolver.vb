' Exposes the CacheIndex property of a pivot table to scripts, for both reading and assignment.
' The resolver is exported through MEF as an IElementResolver. It registers one action in
' InitializeMetadata and advertises pivot tables as its subject and integers as its result. At run
' time the action first checks that the previous step in the chain produced a pivot table. It then
' either writes the incoming integer to CacheIndex or reads the value back, wrapped as an integer
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CacheIndexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_cacheindex = New action_pivottable_cacheindex(Nothing)
        _actions.Add(action_pivottable_cacheindex)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CacheIndex"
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

    ''' <summary>
    ''' Shared so other code can name this resolver's type id without an instance; TypeId below
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cacheindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cacheindex"
        End Get
    End Property
    Public Class action_pivottable_cacheindex
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment the result is the pivot table itself, not the new number, so a chained
            ' expression keeps working on the subject.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                accessor.prev.result.Obj.CacheIndex = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim [object] = accessor.prev.result.Obj
                Dim pivotTable = [object].CacheIndex
                accessor.result = IntegerType.Result(pivotTable)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function
    End Class

End Class
