' Resolves the script member xlClipboardFormatObjectDesc on a clipboard-format subject to the
' integer 31. One nested action handles it, agreeing to run only for an accessor without
' parameters; running it writes the integer result and resolved flag onto the accessor and returns
' that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The Export attribute advertises this class to MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatObjectDescResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Just one action is created, flagged ExcelCalculated.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatObjectDesc"
        End Get
    End Property
    ''' <summary>
    ''' Integer result; the action's Execute produces it through IntegerType.Result.
    ''' </summary>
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
    ''' Hidden rather than overridden, since the member is Shared; callers on an instance use
    ''' TypeId.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatobjectdesc"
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
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every call produces 31; resolver, scope and context play no part.
            Dim accessorResult = IntegerType.Result(31)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
