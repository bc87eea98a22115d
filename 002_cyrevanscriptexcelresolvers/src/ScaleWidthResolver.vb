' Exposes Excel's ScaleWidth call to the script engine for two subjects, shapes and shape ranges,
' and is exported through MEF as an IElementResolver. InitializeMetadata registers one action per
' subject, and each action declares the Factor, RelativeToOriginalSize and Scale parameters.
' SubjectTypeIds lists the same two type ids. When a script runs, CanHandle picks an action by the
' type id of the previous step's result, and Execute parses the accessor's arguments and calls
' ScaleWidth on the underlying object. The two nested action classes are identical except for the
' subject name and the type id they match.
Imports System.ComponentModel.Composition
Imports Microsoft.Office.Interop
Imports cyrevan.script.common
Imports cyrevan.script.office
 
''' <summary>
''' The Export attribute lets a MEF composition container find this class as an IElementResolver
''' without a direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ScaleWidthResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameters are added in the order Factor, RelativeToOriginalSize, Scale. This order should
    ''' stay aligned with the positional param1 to param3 that Execute passes to ScaleWidth.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_shape_scalewidth = New action_shape_scalewidth(ResolverActionAttributes.none)
        Dim action_shape_scalewidth_param1 As New ElementResolverParameter("Factor", DoubleType.Id, False)
        action_shape_scalewidth.Add(action_shape_scalewidth_param1)   
        Dim action_shape_scalewidth_param2 As New ElementResolverParameter("RelativeToOriginalSize", OfficeMsoTriStateType.Id, False)
        action_shape_scalewidth.Add(action_shape_scalewidth_param2)   
        Dim action_shape_scalewidth_param3 As New ElementResolverParameter("Scale", ObjectType.Id, False)
        action_shape_scalewidth.Add(action_shape_scalewidth_param3)   
        _actions.Add(action_shape_scalewidth)
        
        ' The shape-range action gets its own parameter instances, with the same names and types
        ' as the shape action's, instead of sharing them.
        Dim action_shaperange_scalewidth = New action_shaperange_scalewidth(ResolverActionAttributes.none)
        Dim action_shaperange_scalewidth_param1 As New ElementResolverParameter("Factor", DoubleType.Id, False)
        action_shaperange_scalewidth.Add(action_shaperange_scalewidth_param1)   
        Dim action_shaperange_scalewidth_param2 As New ElementResolverParameter("RelativeToOriginalSize", OfficeMsoTriStateType.Id, False)
        action_shaperange_scalewidth.Add(action_shaperange_scalewidth_param2)   
        Dim action_shaperange_scalewidth_param3 As New ElementResolverParameter("Scale", ObjectType.Id, False)
        action_shaperange_scalewidth.Add(action_shaperange_scalewidth_param3)   
        _actions.Add(action_shaperange_scalewidth)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScaleWidth"
        End Get
    End Property

    ''' <summary>
    ''' Two type ids joined by a comma, one for each action registered above. Adding a subject type
    ''' means extending both this string and InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result is the empty type, although Execute hands back the subject object rather
    ''' than an empty value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so other code can refer to the resolver's id without creating
    ''' an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scalewidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "scalewidth"
        End Get
    End Property


#Region "ScaleWidthResolver.action_shape_scalewidth "

    Public Class action_shape_scalewidth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action name "shape", the subject type it accepts
            ' and the empty result type.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Selection depends only on the previous result's type id. A shape range never matches
            ' here and is left to the shaperange action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' Only calls with two or three arguments are handled. With any other count,
            ' accessor.resolved is left as it was and the existing accessor.result is returned.
            If accessor.Has2Params Then
                Dim inst = accessor.prev.result.Obj
                ' Each raw argument goes through ParseAccessorParam before being passed to
                ' ScaleWidth.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                inst.ScaleWidth(param1, param2)
                ' The subject itself becomes the result, so the next step in the chain still sees
                ' the same shape.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim inst = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                inst.ScaleWidth(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

#Region "ScaleWidthResolver.action_shaperange_scalewidth "

    Public Class action_shaperange_scalewidth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same layout as the shape action, but named "shaperange" and bound to the shape-range
            ' type id.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only the shape-range type id, the counterpart of the shape action's check.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' Uses the same two- and three-argument dispatch as the shape action, with the call
            ' made on the shape range object.
            If accessor.Has2Params Then
                Dim inst = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                inst.ScaleWidth(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim inst = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                inst.ScaleWidth(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

End Class
