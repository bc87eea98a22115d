' Resolves the parameterless constant xlColorIndexNone, under the subject type
' ExcelXlColorIndexType.Id, to a fixed negative integer. InitializeMetadata adds one action. The
' action accepts only calls without arguments, wraps the number with IntegerType.Result and
' records it on the accessor as resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlColorIndexNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' Registered with 128UI, the value every constant resolver here uses.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColorIndexNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted Id nests the constant under excel.xlcolorindex; TypeId returns it
            ' unchanged.
            Return "excel.xlcolorindex.xlcolorindexnone"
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
            MyBase.New("noparam", attributes, ExcelXlColorIndexType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns False for any non-empty argument list.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlColorIndexNone gives -4142, distinct from the -4105 of
            ' xlColorIndexAutomatic under the same subject. The result is stored on the accessor,
            ' flagged resolved and returned.
            Dim result As Result = IntegerType.Result(-4142)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
