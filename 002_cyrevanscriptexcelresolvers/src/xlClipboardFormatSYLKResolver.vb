' Resolves xlClipboardFormatSYLK on a clipboard-format subject to the integer 6. Its nested action
' runs only for an accessor with no parameters and, when it runs, stores the integer result on the
' accessor, marks the accessor resolved and returns the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' MEF discovers the class through this IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatSYLKResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged ExcelCalculated, is added to _actions.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatSYLK"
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
    ''' Shadows hides the inherited shared Id; TypeId returns this one for an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatsylk"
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
            ' Subject then result id, in that order, as the properties declare.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Parameter count is the only test; the subject value is not examined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: with no arguments, the member evaluates to integer 6 every time.
            Dim accessorResult = IntegerType.Result(6)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
