' Resolves xlPageBreakManual on an ExcelXlPageBreakType subject to the integer -4135. It sits
' beside xlPageBreakAutomatic (-4105) and xlPageBreakNone (-4142), and all three take the type
' produced by XlPageBreakResolver. The single registered action is Immutable and, when Has0Params
' reports true, stores the fixed result on the accessor.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlPageBreakManualResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Same subject and result types as the automatic and none resolvers, so only the
            ' literal in Execute differs.
            MyBase.New("noparam", attributes, ExcelXlPageBreakType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' A new Result is built on each call through IntegerType.Result, then assigned to
            ' accessor.result before resolved is set.
            res = IntegerType.Result(-4135)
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
            Return "xlPageBreakManual"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPageBreakType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted id under excel.xlpagebreak keeps this constant grouped with its two
            ' siblings.
            Return "excel.xlpagebreak.xlpagebreakmanual"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
