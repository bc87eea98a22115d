' Resolves xlThin to the integer 2 when it is read from a value typed ExcelXlBorderWeightType.Id,
' the type produced by XlBorderWeightResolver. The resolver is exported through MEF as an
' IElementResolver. It registers a single NeedExpand action, and that action matches only
' argument-free references. The action stores an IntegerType result on the accessor, sets resolved
' and returns that result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Thin.
<Export(GetType(IElementResolver))>
Public Class xlThinResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand matches the other weight constants, while XlBorderWeightResolver passes None.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBorderWeightType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is the weight resolver's id plus ".xlthin", and TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlborderweight.xlthin"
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
            MyBase.New("noparam", attributes, ExcelXlBorderWeightType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter count other than zero is refused, and nothing else in this class
            ' handles it.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlPyramidToMax also yields 2, but it is keyed on the bar-shape subject type, so the
            ' two never meet.
            Dim r = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
