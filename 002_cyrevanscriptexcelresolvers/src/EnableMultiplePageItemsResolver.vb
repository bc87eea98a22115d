' Lets scripts read or set the EnableMultiplePageItems flag on either a cube field or a pivot
' field, as a boolean element. Unlike single-subject resolvers, InitializeMetadata registers two
' nested actions, one per subject type. SubjectTypeIds lists both types. Each action's CanHandle
' accepts only its own type, so for a given step at most one of the two matches the previous
' result. Both actions then run the same logic against the flag: assign it and keep the field as
' the result, or read it and return a boolean.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF as an IElementResolver, so a composition container picks it up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableMultiplePageItemsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The cube field action is added first and the pivot field action second, both with Nothing
    ''' for their attributes; their type checks do not overlap.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_cubefield_enablemultiplepageitems(Nothing)
        _actions.Add(action1)

        Dim action2 As New action_pivotfield_enablemultiplepageitems(Nothing)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableMultiplePageItems"
        End Get
    End Property

    ''' <summary>
    ''' Two ids joined by a comma, for example "cubeId,pivotId" when the ids are cubeId and pivotId;
    ''' each id must match one action's CanHandle check.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldType.Id & "," & ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablemultiplepageitems"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablemultiplepageitems"
        End Get
    End Property

    ''' <summary>
    ''' Handles a cube field; it is registered under the subject key "cubefield".
    ''' </summary>
    Public Class action_cubefield_enablemultiplepageitems
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding result typed as a cube field, which leaves pivot fields to
            ' the second action.
            If (accessor.prev.result.TypeId = ExcelCubeFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value is passed through ScriptUtils.UndoubleQuotes, then assigned to the
                ' cube field's flag.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableMultiplePageItems = v
                End With
                ' After a write, the cube field stays the result, so later steps still address it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableMultiplePageItems
                    ' A read wraps the cube field's flag with BooleanType.Result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read and write logic as the cube field action, but registered under the subject key
    ''' "pivotfield" and selected by the pivot field type id.
    ''' </summary>
    Public Class action_pivotfield_enablemultiplepageitems
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only when the previous result's TypeId equals the pivot field id.
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' On a write, the value goes through ScriptUtils.UndoubleQuotes and is assigned to
                ' the pivot field.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableMultiplePageItems = v
                End With
                ' The pivot field is kept as the result after the assignment, so a chain can
                ' continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableMultiplePageItems
                    ' A read returns the pivot field's flag as a boolean-typed result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
