' Exposes the Reflection property of Excel shapes and shape ranges to scripts as a
' reflection-format result. Two actions are registered, one for each subject type, and the
' resolver advertises both subject ids as a comma-joined list. Each action checks the type id of
' the previous step's result, so a shape goes to the first action and a shape range goes to the
' second. Both actions read Reflection through late binding and wrap the value with
' OfficeReflectionFormatType.Result, a type from the imported office namespace.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))> _
Public Class ReflectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The two CanHandle tests compare against different type ids, so any given previous result
        ' is accepted by at most one of these actions.
        _actions.Add(New action_shape_reflection(ResolverActionAttributes.None))
        _actions.Add(New action_shaperange_reflection(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Reflection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the shape id and then the shape range id with a single comma and no space.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions declare this same result type, so one result id covers the whole
            ' resolver.
            Return OfficeReflectionFormatType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.reflection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "reflection"
        End Get
    End Property


    Public Class action_shape_reflection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeReflectionFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts a single shape only; a shape range result fails this test and is left for
            ' the shaperange action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim xobj1 As Object = accessor.prev.result.Obj
            ' The late-bound read resolves Reflection on the runtime object.
            Dim t As Object = xobj1.Reflection
            accessor.result = OfficeReflectionFormatType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Class action_shaperange_reflection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeReflectionFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action covers the shape range case only; a single shape returns False here.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim xobj1 As Object = accessor.prev.result.Obj
            ' The call is identical to the one in the shape action; only the accepted subject type
            ' differs.
            Dim t As Object = xobj1.Reflection
            accessor.result = OfficeReflectionFormatType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
