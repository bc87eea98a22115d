' Resolves xlVertical on an ExcelXlOrientationType subject to the integer -4166, with xlDownward,
' xlHorizontal and xlUpward as the other three constants on that type. It has the same shape as
' its siblings. It is exported as an IElementResolver, adds one Immutable action in
' InitializeMetadata, and its Execute stores a new IntegerType result on the accessor.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlVerticalResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Orientation type in and IntegerType out, as SubjectTypeIds and ResultTypeIds report.
            MyBase.New("noparam", attributes, ExcelXlOrientationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Execute only writes to the accessor and never reads from it, so the value is -4166
            ' whatever the subject holds.
            res = IntegerType.Result(-4166)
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
            Return "xlVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted id nests under excel.xlorientation.
            Return "excel.xlorientation.xlvertical"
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
