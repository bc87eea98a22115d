' Resolves xlPageBreakFull on an ExcelXlPageBreakExtentType subject to the integer 1.
' XlPageBreakExtentResolver produces that subject, and xlPageBreakPartial returns 2 on the same
' type. The exported class registers one Immutable action. Once CanHandle accepts, Execute puts
' the IntegerType result on the accessor and marks it resolved.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlPageBreakFullResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is the page-break extent type, not the page-break type used by
            ' xlPageBreakAutomatic, xlPageBreakManual and xlPageBreakNone.
            MyBase.New("noparam", attributes, ExcelXlPageBreakExtentType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' The literal 1 is also what xlPortrait returns, so the subject type is what
            ' distinguishes them.
            res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Immutable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPageBreakFull"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPageBreakExtentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Nested under excel.xlpagebreakextent, the XlPageBreakExtentResolver id.
            Return "excel.xlpagebreakextent.xlpagebreakfull"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the constant image key with the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property
End Class
