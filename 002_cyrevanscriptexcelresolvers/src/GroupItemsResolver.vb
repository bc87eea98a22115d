' Exposes the GroupItems of either a shape or a shape range to scripts as an ExcelGroupShapesType
' result. Unlike the single-action resolvers, InitializeMetadata registers two nested actions, one
' per subject type. SubjectTypeIds advertises both ids as one comma-separated string. At
' resolution, each action's CanHandle tests the preceding result's TypeId against its own subject
' id, and both Execute methods read GroupItems the same way. The class derives from
' AbstractExcelCollectionResolver rather than AbstractExcelResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class GroupItemsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Supporting a further subject type means adding another nested action here and another id to
    ''' SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As action_shape_groupitems = New action_shape_groupitems(0)
        _actions.Add(a)
        Dim b As action_shaperange_groupitems = New action_shaperange_groupitems(0)
        _actions.Add(b)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "groupitems"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GroupItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the shape id and the shape range id with a comma, giving one string that lists
            ' both subjects.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelGroupShapesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.groupitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Class action_shape_groupitems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelGroupShapesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a single shape; shape ranges go to action_shaperange_groupitems.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.GroupItems
            accessor.result = ExcelGroupShapesType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Public Class action_shaperange_groupitems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelGroupShapesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a shape range; apart from this test the action matches the shape
            ' action.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is the same read as the shape action, so both subjects yield results tagged
            ' ExcelGroupShapesType.Id.
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.GroupItems
            accessor.result = ExcelGroupShapesType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
