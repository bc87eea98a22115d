' Resolves a Line step for three kinds of subject, chart format, shape and shape range, and
' returns each one's line formatting as an ExcelLineFormatType result. InitializeMetadata
' registers three parameterless actions, one per subject type. Each action's CanHandle accepts
' exactly one previous result TypeId, so at most one of them matches a given step. All three
' Execute methods read the same late-bound Line member and wrap it the same way. They differ only
' in the subject type they check.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

<Export(GetType(IElementResolver))> _
Public Class LineResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_chartformat_line
        Dim action_chartformat_line_0 As New action_chartformat_line(0)
        ' The chart-format action is registered first; because the three CanHandle checks test
        ' distinct type ids, registration order does not decide a match.
        _actions.Add(action_chartformat_line_0)

        ' action_shape_line
        Dim action_shape_line_0 As New action_shape_line(0)
        ' The shape action covers a single shape; a shape range is served by the next action.
        _actions.Add(action_shape_line_0)

        ' action_shaperange_line
        Dim action_shaperange_line_0 As New action_shaperange_line(0)
        ' For example, a previous result typed ExcelShapeRangeType.Id fails both checks above and
        ' is matched here.
        _actions.Add(action_shaperange_line_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Line"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Three comma-separated subject ids, in the same order as the actions were added.
            Return ExcelChartFormatType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' One result type serves all three subjects, since every action wraps its value with
            ' ExcelLineFormatType.Result.
            Return ExcelLineFormatType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.line"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "line"
        End Get
    End Property

    ' 
    ' action_chartformat_line
    ' 

    Public Class action_chartformat_line

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "chartformat" label and the two ids tie this action to the first subject listed
            ' in SubjectTypeIds.
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelLineFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelChartFormatType.Id is accepted.
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Late binding reads Line from the chart-format object; the same member name is used
            ' on all three subjects.
            Dim value As Object = obj.Line

            accessor.result = ExcelLineFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ' 
    ' action_shape_line
    ' 

    Public Class action_shape_line

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "shape" label and the two ids tie this action to the second subject listed.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelLineFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' The same late-bound Line read, this time on a shape object.
            Dim value As Object = obj.Line

            accessor.result = ExcelLineFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ' 
    ' action_shaperange_line
    ' 

    Public Class action_shaperange_line

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "shaperange" label and the two ids tie this action to the third subject listed.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelLineFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelShapeRangeType.Id is accepted here.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Reads Line from the shape range through late binding, so a range must expose the
            ' member just as a single shape does.
            Dim value As Object = obj.Line

            ' The wrapper is identical to the other two actions, so later steps cannot tell from
            ' the result type which subject produced it.
            accessor.result = ExcelLineFormatType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
