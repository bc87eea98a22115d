' Supplies xlPrintErrorsDisplayed, an integer constant under the XlPrintErrors group. Its subject
' type is the one XlPrintErrorsResolver stamps on its result. Accessed without arguments, it
' resolves to 0, the lowest of the four print-error constants (0 to 3). The outer class carries
' metadata; the nested action filters the access and produces the value.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export lists this class as an IElementResolver part.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintErrorsDisplayedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, in line with the sibling constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintErrorsDisplayed"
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
    ''' Child id of "excel.xlprinterrors"; TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprinterrors.xlprinterrorsdisplayed"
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
            ' The subject and result ids match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPrintErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines whenever parameters are present.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is a real result here, not a missing value. It is wrapped as an integer Result,
            ' stored on the accessor, marked resolved and returned.
            Dim actionResult As Result = IntegerType.Result(0)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
