' Turns the member xlClipboardFormatLinkSource on a clipboard-format value into the integer 23.
' CanHandle lets the nested action run only when the accessor has no parameters, and Execute then
' records the integer on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Discovered through MEF as one of the exported IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatLinkSourceResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatLinkSource"
        End Get
    End Property
    ''' <summary>
    ''' Matches the fourth argument given to the action's base constructor, IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id

        End Get
    End Property
    ''' <summary>
    ''' The subject is the type that the root XlClipboardFormat resolver's result carries, which is
    ''' how this member chains onto it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatlinksource"
        End Get
    End Property
    
    ''' <summary>
    ''' Routes the instance-level id to the shadowed shared Id.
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
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a parameterless access yields an integer result of 23, also left in
            ' accessor.result.
            Dim accessorResult = IntegerType.Result(23)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
