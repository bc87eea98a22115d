' Supplies xlPrintSheetEnd, an integer constant reached from the ExcelXlPrintLocationType value
' that XlPrintLocationResolver yields. Without arguments it resolves to 1, alongside InPlace at 16
' and NoComments at -4142 in the same group. The outer class holds name, type ids and icon key,
' and the nested action matches parameterless access and supplies the integer.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export makes this an IElementResolver part a container can import.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintSheetEndResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as Queriable, whereas the group resolvers use None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintSheetEnd"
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
    ''' Extends "excel.xlprintlocation" with a dotted suffix; TypeId returns this value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprintlocation.xlprintsheetend"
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
            ' The subject is the print-location type and the result is an integer.
            MyBase.New("noparam", attributes, ExcelXlPrintLocationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any access with parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access produces IntegerType.Result(1), which is stored on the
            ' accessor, flagged resolved and returned.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
