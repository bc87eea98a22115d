' Resolves xlInsideVertical to the integer 11 when it is read from a value typed
' ExcelXlBordersIndexType.Id. The resolver is exported through MEF as an IElementResolver. It
' registers a single NeedExpand action that accepts only argument-free references. That action
' places an IntegerType result on the accessor, marks it resolved and returns that result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Vertical borders for all cells in the range except borders on the outside of the range.
<Export(GetType(IElementResolver))>
Public Class xlInsideVerticalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand matches the rest of the constant resolvers; only the type resolvers pass
        ' None.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlInsideVertical"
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
    ''' The id is "excel.xlbordersindex" followed by ".xlinsidevertical", and the TypeId override
    ''' returns exactly this.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xlinsidevertical"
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
            ' Any parameter count other than zero falls to False, with no second action in the
            ' class to catch it.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 11, one below xlInsideHorizontal's 12, and it sits directly after the
            ' edge constants, which end at 10.
            Dim r = IntegerType.Result(11)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
