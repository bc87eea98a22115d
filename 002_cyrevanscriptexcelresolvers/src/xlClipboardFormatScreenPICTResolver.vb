' Supplies xlClipboardFormatScreenPICT, a member of the clipboard-format type that resolves to the
' integer 29 when accessed without arguments. The nested action carries the logic, checking for
' zero parameters in CanHandle and, in Execute, writing the integer result to the accessor,
' setting the resolved flag and returning it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Exported via MEF so composition includes it among IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatScreenPICTResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Adds the single noparam action with ExcelCalculated.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatScreenPICT"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id

        End Get
    End Property
    ''' <summary>
    ''' Same subject id that the action passes as its third constructor argument.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlClipboardFormatType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so it cannot be overridden; Shadows hides the base Id instead.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatscreenpict"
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
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameter makes this return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Independent of its arguments: the result is integer 29 on every call.
            Dim accessorResult = IntegerType.Result(29)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
