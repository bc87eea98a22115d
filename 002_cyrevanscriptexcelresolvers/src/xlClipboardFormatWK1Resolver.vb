' Resolves the parameterless constant xlClipboardFormatWK1, under subject type
' ExcelXlClipboardFormatType.Id, to a fixed integer. InitializeMetadata adds a single action that
' accepts only calls without arguments. Execute builds the integer and places it on the accessor
' as the resolved result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatWK1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' The 128UI attribute is the value shared by every constant resolver here.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatWK1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id extends excel.xlclipboardformat with this constant's lowercase name, matching
            ' the pattern of the other clipboard-format constants.
            Return "excel.xlclipboardformat.xlclipboardformatwk1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Calls with any argument make this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlClipboardFormatWK1 gives IntegerType.Result(10). The accessor
            ' receives that result and is flagged resolved, and the same object is returned.
            Dim result As Result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
