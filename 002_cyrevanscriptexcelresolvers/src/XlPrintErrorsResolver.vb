' Provides the XlPrintErrors script element. Accessed on an Excel subject without arguments, it
' yields a value typed as ExcelXlPrintErrorsType. That type id is the subject declared by the four
' print-error constant resolvers (Displayed 0, Blank 1, Dash 2, NA 3). The nested action screens
' the access and produces the typed result; the outer class supplies metadata.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported to MEF under IElementResolver so a container can find it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPrintErrorsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with None, whereas the print-error constants pass Queriable.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPrintErrors"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPrintErrorsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    ''' <summary>
    ''' The constants extend this id with a dotted suffix, such as ".xlprinterrorsna"; TypeId echoes
    ''' it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprinterrors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlprinterrors"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPrintErrorsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter access is handled.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result carries a type id but no value, so it works as a typed handle. It is
            ' saved on the accessor and marked resolved before being returned.
            Dim actionResult As New Result
            actionResult.TypeId = ExcelXlPrintErrorsType.Id
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
