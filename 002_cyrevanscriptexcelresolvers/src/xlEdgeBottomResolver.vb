' Resolves xlEdgeBottom to the integer 9 when it is reached from a value typed
' ExcelXlBordersIndexType.Id. The class is exported via MEF as an IElementResolver.
' InitializeMetadata registers a single NeedExpand action that accepts only argument-free
' references. That action's Execute writes an IntegerType result to the accessor, sets resolved,
' and returns the stored result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Bottom edge of the range.
<Export(GetType(IElementResolver))>
Public Class xlEdgeBottomResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action, so references with arguments find no match in this class.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlEdgeBottom"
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
    ''' This id extends "excel.xlbordersindex"; TypeId returns the same string so both views agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xledgebottom"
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
            ' A zero-parameter check is the whole match rule; the resolver, scope and context
            ' arguments are not consulted.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The four edge constants use 7, 8, 9 and 10 for left, top, bottom and right, so
            ' bottom sits third.
            Dim r = IntegerType.Result(9)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
