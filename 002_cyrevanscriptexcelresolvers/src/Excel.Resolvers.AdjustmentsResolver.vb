' Resolves the Adjustments collection of an Excel shape or shape range and returns it typed as
' ExcelAdjustmentsType, so later chain steps can work on the collection. The resolver derives from
' AbstractExcelCollectionResolver rather than AbstractExcelResolver. InitializeMetadata registers
' one action per subject type, and CanHandle selects between them by the previous result's TypeId.
' Execute only reads; there is no set branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AdjustmentsResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Actions are added with Nothing attributes, shape first and shape range second, matching the
    ''' order in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _reso As IElementResolverAction

        _reso = New action_shape_adjustments(Nothing)
        _actions.Add(_reso)
        _reso = New action_shaperange_adjustments(Nothing)
        _actions.Add(_reso)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Adjustments"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both actions produce the same typed collection, so a single result type id covers them.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelAdjustmentsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.adjustments"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "adjustments"
        End Get
    End Property

    ''' <summary>
    ''' The constructor gives the base the action name, the attributes, the shape subject type id
    ''' and the adjustments result type id. CanHandle repeats the subject check at run time.
    ''' </summary>
    Public Class action_shape_adjustments
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelAdjustmentsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged as a shape is accepted; a shape range fails here and
            ' matches the other action instead.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim result = subject.Adjustments
            ' Wrapping with ExcelAdjustmentsType rather than ObjectType lets later steps match
            ' resolvers whose subject is an adjustments collection.
            accessor.result = ExcelAdjustmentsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same read as the shape action, selected when the previous step produced a shape range.
    ''' </summary>
    Public Class action_shaperange_adjustments
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelAdjustmentsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim result = subject.Adjustments
            accessor.result = ExcelAdjustmentsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
