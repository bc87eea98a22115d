' Exports a script resolver named Dirty that applies to Excel range values and produces an empty
' result. InitializeMetadata registers a single action with no parameters. Its CanHandle accepts
' only a preceding range value. Execute calls Dirty on that range's underlying object, then
' records an empty result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'
' Dirty
'
<Export(GetType(IElementResolver))> _
Public Class DirtyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' With no parameters declared, Execute reads none of the accessor's param fields.
        Dim action_range_dirty As New action_range_dirty(0)
        _actions.Add(action_range_dirty)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Dirty"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dirty"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dirty"
        End Get
    End Property

    Public Class action_range_dirty
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Execute relies on this test, because it invokes Dirty on the previous result's
            ' object without checking its type.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objNative = accessor.prev.result.Obj
            objNative.Dirty()
            ' Nothing from the call is kept, and the step reports an EmptyType result, matching
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
