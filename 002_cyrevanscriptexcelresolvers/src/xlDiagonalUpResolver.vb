' Resolves xlDiagonalUp to the integer 6 when it is read from a value typed
' ExcelXlBordersIndexType.Id, the type produced by XlBordersIndexResolver. The resolver is
' exported through MEF as an IElementResolver. It registers one NeedExpand action, which matches
' only when the accessor has no parameters. The action puts an IntegerType result on the accessor,
' marks it resolved and hands back that same result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Border running from the lower-left corner to the upper-right corner of each cell in the range.
<Export(GetType(IElementResolver))>
Public Class xlDiagonalUpResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand differs from the None used by the XlBordersIndex type resolver.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDiagonalUp"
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
    ''' The id is the index resolver's "excel.xlbordersindex" plus this constant's lowercase name,
    ''' and the TypeId override mirrors it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xldiagonalup"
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
            ' Any non-zero parameter count yields False, and this is the class's only action.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value differs from xlDiagonalDown's 5 even though both share one subject type.
            Dim r = IntegerType.Result(6)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
