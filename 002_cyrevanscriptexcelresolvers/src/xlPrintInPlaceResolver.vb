' Supplies xlPrintInPlace, an integer constant whose subject is the ExcelXlPrintLocationType value
' that XlPrintLocationResolver produces. Access without arguments resolves to 16. Its
' print-location siblings return -4142 (NoComments) and 1 (SheetEnd), so values in this group are
' not sequential. Metadata sits on the outer class, and the nested action handles matching and the
' result.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export publishes this class under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintInPlaceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, like the other leaf constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintInPlace"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPrintLocationType.Id

        End Get
    End Property

    ''' <summary>
    ''' Nested under "excel.xlprintlocation", the id of XlPrintLocationResolver.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprintlocation.xlprintinplace"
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
            ' Ties "noparam" to the print-location subject and an integer result.
            MyBase.New("noparam", attributes, ExcelXlPrintLocationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes this return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed 16 is wrapped as an integer Result, stored on the accessor, flagged
            ' resolved and returned; scope and context are not consulted.
            Dim actionResult As Result = IntegerType.Result(16)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
