' Resolves xlEdgeLeft to the integer 7 when it is reached from a value typed
' ExcelXlBordersIndexType.Id. It is exported via MEF as an IElementResolver. It registers one
' NeedExpand action that matches only references without parameters. That action produces an
' IntegerType result, places it on the accessor, marks it resolved and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Left edge of the range.
<Export(GetType(IElementResolver))>
Public Class xlEdgeLeftResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand is shared by all the constant resolvers here, unlike the None used by the two
        ' type resolvers.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEdgeLeft"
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
    ''' The id is the index resolver's id with ".xledgeleft" appended, and the TypeId override
    ''' echoes it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xledgeleft"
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
            ' A reference carrying arguments returns False, and nothing else in this class would
            ' accept it.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 7 is the lowest of the four edge constants, which run 7 to 10.
            Dim r = IntegerType.Result(7)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
