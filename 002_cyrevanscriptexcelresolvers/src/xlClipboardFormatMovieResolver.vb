' Provides xlClipboardFormatMovie as a parameterless member of the clipboard-format type, always
' evaluating to the integer 24. Resolution passes through the single nested action: CanHandle
' admits only zero-parameter accessors, and Execute fills in and flags the accessor before
' returning the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' MEF export under IElementResolver, so no manual registration is needed here.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatMovieResolver
   Inherits AbstractExcelResolver
    ''' <summary>
    ''' Fills the inherited _actions list with the lone noparam action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatMovie"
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
    ''' Shadows, not Overrides, because a Shared member cannot be overridden; TypeId bridges it to
    ''' instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatmovie"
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
            ' Subject and result ids here must agree with the properties above.
            MyBase.New("noparam", attributes, ExcelXlClipboardFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim accessorResult = IntegerType.Result(24)
            accessor.result = accessorResult
            ' The accessor keeps both the result and the resolved flag, and the same result object
            ' is also returned.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
