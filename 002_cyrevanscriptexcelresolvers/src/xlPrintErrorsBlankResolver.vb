' Supplies xlPrintErrorsBlank, an integer constant reached from the ExcelXlPrintErrorsType value
' that XlPrintErrorsResolver produces. Accessed without arguments, it resolves to 1. Its siblings
' Displayed, Dash and NA resolve to 0, 2 and 3, so each of the four print-error constants has a
' distinct value. Metadata is on the outer class; the nested action does the resolving.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export makes this class discoverable as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintErrorsBlankResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, like every leaf constant here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintErrorsBlank"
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
    ''' Nested under "excel.xlprinterrors", the id of XlPrintErrorsResolver.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprinterrors.xlprinterrorsblank"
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
            ' The subject is the print-errors type and the result is an integer, mirroring the
            ' properties above.
            MyBase.New("noparam", attributes, ExcelXlPrintErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any access that supplies parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access leads to IntegerType.Result(1), which is saved on the
            ' accessor, flagged resolved and returned.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
