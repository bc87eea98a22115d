' Exposes the Vertices member of Excel shapes and shape ranges to the script engine as a read-only
' element. MEF exports the class as an IElementResolver, and InitializeMetadata registers one
' action for each subject type. When a script reaches the element, the matching action checks the
' type id of the preceding result and reads Vertices from the wrapped object. It then stores the
' value on the same accessor as a generic object result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel Vertices element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VerticesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Both actions are getter-only. They test different subject type ids, so at most one of them
    ''' accepts a given accessor, and their order in _actions does not decide which one runs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim acc = New action_shape_vertices(ResolverActionAttributes.getter)
        _actions.Add(acc)
        Dim acc2 = New action_shaperange_vertices(ResolverActionAttributes.getter)
        _actions.Add(acc2)
    End Sub

    Public Class action_shape_vertices
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an exact match on the preceding result's type id is accepted. A shape range is
            ' rejected here and handled by action_shaperange_vertices.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute writes both result and resolved onto the accessor and also returns that same
            ' result, so the value is reachable either way.
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Vertices

            accessor.result = ObjectType.Result(v)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_shaperange_vertices
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v = obj.Vertices

            accessor.result = ObjectType.Result(v)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Vertices"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated list of the two subject type ids, one for each action registered in
            ' InitializeMetadata.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Concatenates to "excel.vertices"; TypeId returns this same value.
            Return "excel." & "vertices"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "vertices"
        End Get
    End Property
End Class
