' Resolves the HorizontalFlip member for a shape or a shape range and returns its value as an
' Office tri-state result. Two nested actions are registered, one per subject type. Each accepts a
' step only when the previous result's TypeId equals its own subject id. Both then read the member
' by late binding and wrap it the same way. There is no setter path, so this resolver only reads.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition


''' <summary>
''' Publishes the class through MEF under the IElementResolver contract so a composition container
''' can find it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HorizontalFlipResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action per subject id in SubjectTypeIds, added in the same order. A shape id selects the
    ''' first action and a shape-range id selects the second.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_shape_horizontalflip(ResolverActionAttributes.None))
        _actions.Add(New action_shaperange_horizontalflip(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HorizontalFlip"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject ids with a comma, as in "a,b" for ids a and b. Each entry
            ' matches the subject id that one nested action tests in CanHandle.
            Return (ExcelShapeType.Id + "," + ExcelShapeRangeType.Id)
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both actions report the same result type. The shared OfficeMsoTriStateType comes
            ' from the imported cyrevan.script.office namespace.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.horizontalflip"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "horizontalflip"
        End Get
    End Property
    ''' <summary>
    ''' Handles a single shape. The base constructor gets the shape id as subject and the tri-state
    ''' id as result, matching what CanHandle tests and Execute returns.
    ''' </summary>
    Class action_shape_horizontalflip
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for an exact match on the shape type id. A shape range arriving
            ' here is rejected and left to the other action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Because prev is an Object, the HorizontalFlip read is bound at run time. A wrapped
            ' object without the member fails on this line.
            Dim val As Object = prev.HorizontalFlip
            accessor.result = OfficeMsoTriStateType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles a shape range with the same late-bound read. The only difference is the shape-range
    ''' id used in the constructor and in CanHandle.
    ''' </summary>
    Class action_shaperange_horizontalflip
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim val As Object = prev.HorizontalFlip
            ' The value is wrapped as a tri-state regardless of which subject supplied it, so
            ' later steps see one result type id from either action.
            accessor.result = OfficeMsoTriStateType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
