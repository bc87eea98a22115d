' Reads or assigns the Function setting of a pivot field from a script. The single action accepts
' a subject with the pivot field type id. An assignment converts the script value to a string and
' writes it. A read wraps the current value in the consolidation-function result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FunctionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New FunctionResolver.action_pivotfield_function(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Function"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlConsolidationFunctionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.function"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "function"
        End Get
    End Property

    Public Class action_pivotfield_function
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlConsolidationFunctionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the script value is taken from AnyVal rather than from a typed
            ' accessor. It is converted with CStr and run through UndoubleQuotes before the
            ' assignment.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                ' Function is a reserved word in Visual Basic, so the member name is bracketed
                ' both here and in the read below.
                accessor.prev.result.Obj.[Function] = val
                ' The pivot field itself becomes the result, so the chain stays on it after the
                ' assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.[Function]
                accessor.result = ExcelXlConsolidationFunctionType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
