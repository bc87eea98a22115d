' Resolves xlInsideHorizontal to the integer 12 when it is reached from a value typed
' ExcelXlBordersIndexType.Id. The class is exported via MEF as an IElementResolver.
' InitializeMetadata adds one NeedExpand action, and that action matches only a zero-parameter
' reference. Its Execute creates an IntegerType result, stores it on the accessor, sets resolved
' and returns the stored result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Horizontal borders for all cells in the range except borders on the outside of the range.
<Export(GetType(IElementResolver))>
Public Class xlInsideHorizontalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action registered, so argument handling depends entirely on CanHandle
        ' below.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlInsideHorizontal"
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
    ''' The id appends ".xlinsidehorizontal" to "excel.xlbordersindex"; TypeId returns the same
    ''' string, keeping shared and instance ids equal.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex.xlinsidehorizontal"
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
            ' True only for zero parameters; for example, a reference with two arguments returns
            ' False and is not handled here.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The two inside constants take 11 for vertical and 12 for horizontal, above the edge
            ' constants' 7 to 10.
            Dim r = IntegerType.Result(12)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
