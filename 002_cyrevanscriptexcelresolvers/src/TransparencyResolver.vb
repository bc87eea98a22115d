' Serves the Transparency property for three kinds of Excel subject (fill, line and shadow
' formats) through three separate actions that share one resolver name and identifier.
' InitializeMetadata registers the actions in that order. For each accessor step, the engine can
' ask each action's CanHandle whether it accepts the previous result. Each action tests for
' exactly one format type id, so the subject's type picks the action. For example, a line format
' result is refused by the fill action and accepted by the line action. Every action then reads or
' writes Transparency as a double on the previous step's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TransparencyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None of the three actions takes parameters; they differ only in the subject type they
        ' accept.
        Dim a_fillformat_transparency As New action_fillformat_transparency(Nothing)
        Me._actions.Add(a_fillformat_transparency)

        Dim a_lineformat_transparency As New action_lineformat_transparency(Nothing)
        Me._actions.Add(a_lineformat_transparency)

        Dim a_shadowformat_transparency As New action_shadowformat_transparency(Nothing)
        Me._actions.Add(a_shadowformat_transparency)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Transparency"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The accepted subject types are listed as one comma-separated string, in the same
            ' order as the actions registered above.
            Return ExcelFillFormatType.Id & "," & ExcelLineFormatType.Id & "," & ExcelShadowFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' All three subjects share the double result type, so one ResultTypeIds value covers
            ' every action.
            Return DoubleType.Id
        End Get
    End Property


    ''' <summary>
    ''' A single shared identifier covers all three actions, because they sit under one resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transparency"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transparency"
        End Get
    End Property


    Class action_fillformat_transparency : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The first constructor argument names the subject kind; the type ids declare that
            ' this action maps a fill format to a double.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, DoubleType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The fill action accepts only fill format results, which keeps it from claiming line
            ' or shadow subjects.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Unlike the string-based resolvers, the double is assigned directly with no
            ' UndoubleQuotes step. A write returns the fill format result unchanged for chaining,
            ' and a read wraps the value with DoubleType.Result.
            If accessor.isSettingValue Then
                Dim set_prop = accessor.value.DoubleVal
                Dim src_obj = accessor.prev.result.Obj
                src_obj.Transparency = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.Transparency

                accessor.result = DoubleType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Class action_lineformat_transparency : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, DoubleType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Line formats are matched here; the Execute body below is the same as the fill
            ' variant's.
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim set_prop = accessor.value.DoubleVal
                Dim src_obj = accessor.prev.result.Obj
                src_obj.Transparency = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.Transparency

                accessor.result = DoubleType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Class action_shadowformat_transparency : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, DoubleType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Shadow formats are the third and last subject type listed in SubjectTypeIds.
            If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Writes assign the double and keep the shadow format as the result. Reads return the
            ' current transparency as a double result.
            If accessor.isSettingValue Then
                Dim set_prop = accessor.value.DoubleVal
                Dim src_obj = accessor.prev.result.Obj
                src_obj.Transparency = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.Transparency

                accessor.result = DoubleType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
