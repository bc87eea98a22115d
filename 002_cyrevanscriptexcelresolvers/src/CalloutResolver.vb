' Resolves Callout for both a single Excel shape and a shape range, returning the callout
' formatting object in each case. Two nested actions are registered, one per subject type id, and
' each one's CanHandle checks that id against the previous result. Both Execute bodies read the
' property the same way and wrap it in the callout-format result type. A script therefore gets the
' same result type whichever subject it starts from.
Imports cyrevan.script.common
Imports cyrevan.script.common.attributes
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public class CalloutResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a_shape_callout As New action_shape_callout(Nothing)
        _actions.Add(a_shape_callout)
        Dim a_shaperange_callout As New action_shaperange_callout(Nothing)
        ' Registering the shape-range action alongside the shape action lets the one member name
        ' serve both subjects. Each action accepts only its own type id.
        _actions.Add(a_shaperange_callout)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Callout"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are comma-joined in the same order as the actions registered
            ' above.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only one result id is listed, because both actions produce the same callout-format
            ' type.
            Return ExcelCalloutFormatType.Id 
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.callout"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "callout"
        End Get
    End Property
    Public Class action_shape_callout
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id , ExcelCalloutFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A shape-range result does not match here, even though it wraps a similar object; it
            ' is routed to the second action instead.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' This Execute is read-only and never checks isSettingValue.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim ret = obj.Callout
            ' The raw callout object is wrapped so that later steps can resolve members against
            ' the callout-format type id.
            accessor.result = ExcelCalloutFormatType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_shaperange_callout
        Inherits ElementResolverAction
        Sub New(attributes as ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id , ExcelCalloutFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This check is the only difference in routing from the shape action; the rest of the
            ' body is identical.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim ret = obj.Callout
            ' The result is wrapped in the same type as the single-shape read.
            accessor.result = ExcelCalloutFormatType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End class
