' Resolves xlEdgeTop to the integer 8 when it is reached from a value typed
' ExcelXlBordersIndexType.Id. The class is exported to MEF as an IElementResolver. It registers a
' single NeedExpand action limited to argument-free references. Execute wraps 8 with
' IntegerType.Result, stores it on the accessor, marks the accessor resolved and returns the
' stored object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Top edge of the range.
<Export(GetType(IElementResolver))>
Public Class xlEdgeTopResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The NeedExpand flag matches the other constant resolvers; the type resolvers use None.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEdgeTop"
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
    ''' The id is "excel.xlbordersindex" with the constant's lowercase name added, and TypeId
    ''' returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xledgetop"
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
            ' Only a parameterless reference is accepted; this is the only action the class
            ' registers.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Top takes 8, between left at 7 and bottom at 9 among the edge constants.
            Dim r = IntegerType.Result(8)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
