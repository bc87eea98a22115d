' Handles the clipboard-format member xlClipboardFormatNative, which resolves to the fixed integer
' 14 whenever it is accessed without arguments. The nested action does the work: its CanHandle
' gate tests for zero parameters and its Execute stores the integer on the accessor and marks it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported for MEF so composition can collect it with other IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatNativeResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Registers the constant-producing action with the ExcelCalculated attribute.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatNative"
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
    ''' Per-class shared id; Shadows hides the inherited one, and TypeId exposes it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatnative"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Same image key as the other constant members, whereas the root XlClipboardFormat resolver
    ''' has its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
    Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: whatever the scope or context, the result is an integer 14.
            Dim accessorResult = IntegerType.Result(14)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
