' Resolves xlEdgeRight to the integer 10 when it is read from a value typed
' ExcelXlBordersIndexType.Id. The resolver is exported through MEF as an IElementResolver. It
' registers one NeedExpand action that accepts only a zero-parameter accessor. That action sets an
' IntegerType result on the accessor, flags it resolved and returns that result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Right edge of the range.
<Export(GetType(IElementResolver))>
Public Class xlEdgeRightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only this one action is registered, so CanHandle below is the sole match rule.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEdgeRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBordersIndexType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id appends ".xledgeright" to "excel.xlbordersindex", and the TypeId override returns it
    ''' verbatim.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xledgeright"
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
            MyBase.New("noparam", attributes, ExcelXlBordersIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters match; any other count gives False, with no fallback action in this
            ' class.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This value is the highest of the four edge constants, which run 7, 8, 9, 10 for
            ' left, top, bottom and right.
            Dim r = IntegerType.Result(10)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
