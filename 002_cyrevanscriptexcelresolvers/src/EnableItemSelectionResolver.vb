' Makes a pivot field's EnableItemSelection flag available to scripts as a boolean element for
' reading and writing. The resolver supplies the descriptive metadata and, in InitializeMetadata,
' registers one nested action. When a step runs, that action checks that the prior result is a
' pivot field, then either assigns the flag from the script value or wraps its current value as a
' boolean result.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver, so it is loaded by composition rather than by a
''' direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableItemSelectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the pivot field action with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_pivotfield_enableitemselection(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableItemSelection"
        End Get
    End Property

    ''' <summary>
    ''' The single subject type; CanHandle tests against the same id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableitemselection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableitemselection"
        End Get
    End Property

    Public Class action_pivotfield_enableitemselection
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the subject key "pivotfield" and the pivot-field-in,
            ' boolean-out type ids.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only for a preceding result whose TypeId equals the pivot field id.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value goes through ScriptUtils.UndoubleQuotes before being set on the pivot
                ' field.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableItemSelection = v
                End With
                ' A set leaves the pivot field as the result, so chained steps keep targeting it
                ' instead of a boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableItemSelection
                    ' The get path turns the flag into a boolean-typed result via
                    ' BooleanType.Result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
