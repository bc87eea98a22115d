' Exposes XlClipboardFormat as a parameterless member on the Excel type, yielding a result that
' carries only the clipboard-format type id and no value. That typed result is the subject the
' constant resolvers in this group declare in SubjectTypeIds, so a script reaches the integer
' constants by going through this member first.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class XlClipboardFormatResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Unlike the constant members, this action is flagged None rather than ExcelCalculated.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlClipboardFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id

        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the Excel type itself, not a clipboard-format value.
            Return ExcelType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Own image key, where the constant members share the key constant.
            Return "xlclipboardformat"
        End Get
    End Property

    Public Class action_noparam
    Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType, result clipboard-format type, mirroring the properties above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlClipboardFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result is created on each call; only its TypeId is set.
            Dim accessorResult = New cyrevan.script.common.Result()
            accessorResult.TypeId = ExcelXlClipboardFormatType.Id
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
