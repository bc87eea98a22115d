' Gives scripts read access to AllItemsVisible on cube fields and pivot fields. InitializeMetadata
' registers one action per subject type. Each action's CanHandle accepts the call only when the
' previous chain result carries that action's type id. Neither Execute has a branch for
' accessor.isSettingValue, so every call reads the property and wraps it as a boolean.
' SubjectTypeIds joins both subject ids with a comma, while a single boolean result id is
' declared.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AllItemsVisibleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two independent actions; the one whose subject id matches the previous result handles
        ' the call.
        Dim action_cubefield_allitemsvisible As New action_cubefield_allitemsvisible(Nothing)
        _actions.Add(action_cubefield_allitemsvisible)

        Dim action_pivotfield_allitemsvisible As New action_pivotfield_allitemsvisible(Nothing)
        _actions.Add(action_pivotfield_allitemsvisible)
    End Sub
    '''<summary>cubefield.allitemsvisible </summary>
    Public Class action_cubefield_allitemsvisible
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Cube field subject, boolean result.
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim element = accessor.prev.result.Obj

            ' The value is read directly from the wrapped object with no parameters.
            Dim result = element.AllItemsVisible

            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    '''<summary>pivotfield.allitemsvisible </summary>
    Public Class action_pivotfield_allitemsvisible
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Pivot field subject. It mirrors the cube field action and differs only in the type
            ' id checked.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim element = accessor.prev.result.Obj

            ' Same read-and-wrap path as the cube field action.
            Dim result = element.AllItemsVisible

            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AllItemsVisible"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are joined with a comma, in the same order the actions are
            ' registered.
            Return ExcelCubeFieldType.Id & "," & ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.allitemsvisible"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "allitemsvisible"
        End Get
    End Property

End Class
