' Supplies the script constant xlClipboardFormatLink: on a subject typed as the clipboard-format
' type, a parameterless access resolves to the integer 11. Its one nested action checks the
' accessor for zero parameters, then writes the result onto it and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The MEF Export lets a composition container find this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatLinkResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' This override adds one action, flagged ExcelCalculated, unlike the root
        ' XlClipboardFormat resolver, which passes None.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatLink"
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
    ''' Shadows hides the base Id by name, so TypeId is what returns this value through an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatlink"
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
            ' Arguments three and four mirror SubjectTypeIds and ResultTypeIds; keep them in step.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The resolver, scope and context are ignored, so every call yields 11.
            Dim accessorResult = IntegerType.Result(11)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
