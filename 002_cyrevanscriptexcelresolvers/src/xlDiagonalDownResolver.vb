' Resolves xlDiagonalDown to the integer 5 when it is read from a value typed
' ExcelXlBordersIndexType.Id, which is the result type of XlBordersIndexResolver. The class is
' exported through MEF as an IElementResolver. It registers a single NeedExpand action that
' accepts only zero-argument references. The action returns an IntegerType result after storing it
' on the accessor and flagging the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Border running from the upper-left corner to the lower-right corner of each cell in the range.
<Export(GetType(IElementResolver))>
Public Class xlDiagonalDownResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is added, so argument-count checks in CanHandle decide every match.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDiagonalDown"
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
    ''' The dotted id extends the index resolver's "excel.xlbordersindex" with this constant's name,
    ''' and TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xldiagonaldown"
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
            ' Returns True only for zero parameters; for example, xlDiagonalDown with one argument
            ' is rejected.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call builds a new result for 5 and leaves it on the accessor, which is also
            ' what is returned.
            Dim r = IntegerType.Result(5)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
