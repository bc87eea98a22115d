' Resolves xlHairline to the integer 1 when it is read from a value typed
' ExcelXlBorderWeightType.Id, the type produced by XlBorderWeightResolver. The class is exported
' to MEF as an IElementResolver. It registers one NeedExpand action that accepts only references
' without arguments. That action stores an IntegerType result on the accessor, marks it resolved
' and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Hairline.
<Export(GetType(IElementResolver))>
Public Class xlHairlineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand is passed, unlike the None used by XlBorderWeightResolver.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHairline"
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
    ''' The id is the weight resolver's "excel.xlborderweight" plus this constant's name, and TypeId
    ''' mirrors it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlborderweight.xlhairline"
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
            ' Any non-zero parameter count is refused, and no other action exists in this class to
            ' take it.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlPyramidToPoint also yields 1, but under the bar-shape subject type, so the two
            ' never share a lookup.
            Dim r = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
