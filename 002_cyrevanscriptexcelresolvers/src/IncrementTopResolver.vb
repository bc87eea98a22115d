' Exposes a script operation that moves an Excel shape or a shape range vertically by a given
' increment, exported through MEF as an IElementResolver. InitializeMetadata registers two nested
' actions, one for each subject type, and each takes the same single numeric argument. The type id
' of the preceding element's result decides which action's CanHandle accepts the call. The two
' Execute methods differ only in the subject type they accept. Both pass the parsed argument to
' the subject's IncrementTop and yield an empty result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' IncrementTop
''' 
''' example
''' 
'''     
''' 
'''     shape.IncrementTop(
''' 
'''     )
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IncrementTopResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_shape_incrementtop As New action_shape_incrementtop(0)

        ' The argument is declared as a double, but neither Execute method checks that type; the
        ' value reaches IncrementTop untyped.
        Dim parameter_Increment As New ElementResolverParameter("Increment", DoubleType.Id, False)
        Call action_shape_incrementtop.Add(parameter_Increment)

        _actions.Add(action_shape_incrementtop)

        Dim action_shaperange_incrementtop As New action_shaperange_incrementtop(0)

        ' Each action gets its own parameter instance with the same name and type, rather than
        ' sharing parameter_Increment.
        Dim parameter_Increment4 As New ElementResolverParameter("Increment", DoubleType.Id, False)
        Call action_shaperange_incrementtop.Add(parameter_Increment4)

        _actions.Add(action_shaperange_incrementtop)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IncrementTop"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' One id is listed for each registered action, joined with a comma: the shape id, then
            ' the shape range id.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Both actions end in an empty result, so a single result type id covers them.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is shared so it can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.incrementtop"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "incrementtop"
        End Get
    End Property

    Public Class action_shape_incrementtop
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a plain shape is accepted here; a shape range fails this test and is left to
            ' the second action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject As Object = accessor.prev.result.Obj
            ' The increment comes from the first parameter slot and is passed on exactly as
            ' ScriptUtils.ParseAccessorParam returns it.
            Dim Increment As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call is late-bound on Object and is dispatched at run time to whatever object
            ' the previous step produced.
            subject.IncrementTop(Increment)
            ' The shape itself is not returned; the accessor's result becomes the empty type, as
            ' ResultTypeIds declares.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Class action_shaperange_incrementtop
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This mirrors the shape check, this time for the shape range type id.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject As Object = accessor.prev.result.Obj
            Dim Increment As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' This is the same late-bound IncrementTop call as in the shape action, made on the
            ' range object as a whole.
            subject.IncrementTop(Increment)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
