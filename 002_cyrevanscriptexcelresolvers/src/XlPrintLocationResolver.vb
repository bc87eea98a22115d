' Provides the XlPrintLocation script element. From an Excel subject with no arguments, it
' produces a value typed as ExcelXlPrintLocationType. The xlPrintInPlace, xlPrintNoComments and
' xlPrintSheetEnd resolvers take that type as their subject and return 16, -4142 and 1
' respectively. Metadata lives on the outer class, and the nested action does the matching and
' result building.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export registers this class as an IElementResolver part.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPrintLocationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action gets no attributes; the print-location constants use Queriable.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPrintLocation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPrintLocationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    ''' <summary>
    ''' Parent of ids such as "excel.xlprintlocation.xlprintinplace"; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprintlocation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlprintlocation"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPrintLocationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' With any arguments the action declines.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is tagged with ExcelXlPrintLocationType.Id and has no value. The
            ' accessor stores it, is marked resolved, and returns the same instance.
            Dim actionResult As New Result
            actionResult.TypeId = ExcelXlPrintLocationType.Id
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
