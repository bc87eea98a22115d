' Exposes a pivot table's EnableFieldList flag to scripts as a boolean element that can be read or
' written. The resolver describes the element and builds its action list once in
' InitializeMetadata. On each call, the nested action checks that the previous step produced a
' pivot table, then reads or writes the flag on that object.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under IElementResolver lets a composition container find this resolver without a
''' direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableFieldListResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action; it is built with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_pivottable_enablefieldlist(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableFieldList"
        End Get
    End Property

    ''' <summary>
    ''' Must stay in step with the type check in CanHandle, which accepts only this id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablefieldlist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablefieldlist"
        End Get
    End Property

    Public Class action_pivottable_enablefieldlist
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the subject key, the input type id (pivot table) and the output type id
            ' (boolean) to the base action.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An exact match on the preceding result's TypeId is required; any other type makes
            ' this action decline.
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The incoming boolean value is run through ScriptUtils.UndoubleQuotes before it
                ' is assigned to the pivot table.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableFieldList = v
                End With
                ' After a write, the result stays the pivot table itself, so a following step
                ' still works on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableFieldList
                    ' A read wraps the current flag with BooleanType.Result, so the step's output
                    ' is typed as boolean.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
