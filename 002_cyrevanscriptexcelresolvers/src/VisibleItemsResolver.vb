' Resolves VisibleItems on an Excel pivot field as a getter that works with or without one Index
' argument. InitializeMetadata attaches the Index parameter to the action. Execute looks at how
' many parameters the accessor carries: none yields the whole VisibleItems value, and one yields
' the entry at the parsed index. Both results are returned as generic object results.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel VisibleItems element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class VisibleItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim acc = New action_pivotfield_visibleitems(ResolverActionAttributes.getter)
        ' Execute never reads this declared parameter; it branches on the accessor's actual
        ' parameter count instead.
        acc.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        _actions.Add(acc)

    End Sub

    Public Class action_pivotfield_visibleitems
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test compares against the pivot field type id only, which is the sole id in
            ' SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj

                Dim r = obj.VisibleItems
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj

                Dim index = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim r = obj.VisibleItems(index)
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            End If
            ' When the accessor has two or more parameters, no branch runs: resolved is not set
            ' here, and whatever accessor.result held before is returned.
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "VisibleItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Evaluates to "excel.visibleitems".
            Return "excel." & "visibleitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "visibleitems"
        End Get
    End Property
End Class
