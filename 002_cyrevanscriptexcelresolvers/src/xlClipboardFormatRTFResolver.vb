' Provides xlClipboardFormatRTF on the clipboard-format type as a constant equal to the integer 7.
' The nested action accepts only parameterless accessors; on execution it assigns the integer
' result to the accessor, sets the resolved flag and returns the same result object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported through MEF as an IElementResolver so composition can gather it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatRTFResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Registers the noparam action with the ExcelCalculated attribute.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatRTF"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id

        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' Dotted id nested under the root resolver's excel.xlclipboardformat id.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatrtf"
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

    Public Class action_noparam
    Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor takes the action name, attributes, subject id and result id,
            ' matching the properties above.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a bare access returns an integer result of 7.
            Dim accessorResult = IntegerType.Result(7)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
