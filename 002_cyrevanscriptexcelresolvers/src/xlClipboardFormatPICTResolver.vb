' Maps xlClipboardFormatPICT, read from a clipboard-format value with no arguments, to the integer
' 2. A single nested action provides the behaviour: CanHandle checks for an empty parameter list
' and Execute places the integer result on the accessor, sets its resolved flag and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Found by MEF through the IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatPICTResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The action is built with ExcelCalculated; the root resolver uses None.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatPICT"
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
    ''' Shadows hides the base Id; reading it via the base type will not return this string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatpict"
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
            ' Keep these ids in line with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: any zero-argument access produces an integer result of 2.
            Dim accessorResult = IntegerType.Result(2)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
