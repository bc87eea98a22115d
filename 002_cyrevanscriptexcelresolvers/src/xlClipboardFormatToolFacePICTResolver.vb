' Resolves the parameterless constant xlClipboardFormatToolFacePICT, whose subject is
' ExcelXlClipboardFormatType.Id, to a fixed IntegerType value. The only action registered here
' checks that no arguments were given. It then builds the integer and stores it on the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatToolFacePICTResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' The 128UI attribute matches every other constant resolver here.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatToolFacePICT"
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
            ' Extends the dotted path of the clipboard-format type; TypeId returns this same
            ' string.
            Return "excel.xlclipboardformat.xlclipboardformattoolfacepict"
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
        ''' Any argument list makes this return False, and no other action exists to take such a
        ''' call.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlClipboardFormatToolFacePICT yields IntegerType.Result(26). This is
            ' one more than the 25 of xlClipboardFormatToolFace, so the two must not be swapped.
            Dim result As Result = IntegerType.Result(26)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
