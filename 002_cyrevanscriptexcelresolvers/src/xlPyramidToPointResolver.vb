' Resolves xlPyramidToPoint to the integer 1 when it is read from a value typed
' ExcelXlBarShapeType.Id. The resolver is exported through MEF as an IElementResolver. It
' registers one NeedExpand action that matches only a zero-parameter accessor. That action builds
' an IntegerType result, stores it on the accessor, flags it resolved and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' A pyramid with a point at the top.
<Export(GetType(IElementResolver))>
Public Class xlPyramidToPointResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand is passed, like the other bar-shape constants xlCylinder and xlPyramidToMax.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPyramidToPoint"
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
    ''' The id is the bar-shape prefix plus ".xlpyramidtopoint", and the TypeId override returns it
    ''' unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbarshape.xlpyramidtopoint"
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
            ' Any non-zero parameter count returns False, and this is the only action in the
            ' class.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This value 1 is the lowest of the three bar-shape values; xlHairline returns the
            ' same number for border weight, and the differing subject types keep the two apart.
            Dim r = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
