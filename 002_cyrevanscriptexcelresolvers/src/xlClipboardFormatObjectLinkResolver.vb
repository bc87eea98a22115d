' Gives the clipboard-format type a member named xlClipboardFormatObjectLink whose value is the
' integer 19. When the script reads it with no arguments, the nested action's CanHandle accepts,
' and Execute sets the accessor's result to that integer and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' MEF picks this class up through its IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatObjectLinkResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The ExcelCalculated attribute is passed straight through to the action's base
        ' constructor.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatObjectLink"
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
    ''' Lower-case dotted id beneath excel.xlclipboardformat, the id of the root resolver.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatobjectlink"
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
            ' Subject id first, result id second, as declared by SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: the script member evaluates to 19, returned and also kept on the accessor.
            Dim accessorResult = IntegerType.Result(19)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
