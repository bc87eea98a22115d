' Resolves xlPyramidToMax to the integer 2 when it is reached from a value typed
' ExcelXlBarShapeType.Id. The class is exported via MEF as an IElementResolver. It registers a
' single NeedExpand action that accepts only references without arguments. That action wraps 2
' with IntegerType.Result, stores it on the accessor, marks it resolved and returns the stored
' object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class xlPyramidToMaxResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so references with arguments go unmatched by this
        ' resolver.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPyramidToMax"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBarShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' This id shares its "excel.xlbarshape" prefix with the cylinder and pyramid-to-point
    ''' resolvers, and TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbarshape.xlpyramidtomax"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBarShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A zero-parameter check is the whole match rule; the resolver, scope and context
            ' arguments go unused.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The bar-shape constants take 1 for point, 2 for max and 3 for cylinder; xlThin also
            ' yields 2, but under a different subject type.
            Dim r = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
