' Supplies xlClipboardFormatOwnerLink, a parameterless member of the clipboard-format type that
' evaluates to the integer 17. The lone nested action decides eligibility from the accessor's
' parameter count and, when eligible, stores the integer result on the accessor, marks it resolved
' and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported so that MEF composition registers it among the IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatOwnerLinkResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Adds the single noparam action carrying ExcelCalculated.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatOwnerLink"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id

        End Get
    End Property
    ''' <summary>
    ''' Chains onto the clipboard-format result produced by the root XlClipboardFormat resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatownerlink"
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the shadowed shared Id so instance callers see this resolver's own id.
    ''' </summary>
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
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only zero-parameter accessors pass; a call with arguments gets False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The integer is constant; none of the arguments affect it.
            Dim accessorResult = IntegerType.Result(17)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
