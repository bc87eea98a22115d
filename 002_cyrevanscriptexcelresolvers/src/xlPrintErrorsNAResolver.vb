' Supplies xlPrintErrorsNA, an integer constant reached from the ExcelXlPrintErrorsType value that
' XlPrintErrorsResolver yields. With no arguments it resolves to 3, the highest of the print-error
' constants (Displayed 0, Blank 1, Dash 2). The outer class exposes name, type ids and icon key,
' and the nested action matches parameterless access and returns the integer.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported through MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintErrorsNAResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, unlike the group resolvers, which pass None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintErrorsNA"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPrintErrorsType.Id

        End Get
    End Property

    ''' <summary>
    ''' Dotted child of "excel.xlprinterrors"; TypeId echoes it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprinterrors.xlprinterrorsna"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is the print-errors type and the result is an integer.
            MyBase.New("noparam", attributes, ExcelXlPrintErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only when no parameters are given.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access passes CanHandle, so the literal 3 becomes an integer
            ' Result, is placed on the accessor with resolved set, and is returned.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
