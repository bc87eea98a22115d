' Resolves xlClipboardFormatLinkSourceDesc, a member read from a clipboard-format-typed value, to
' the integer 32. The nested action accepts only a bare access with no arguments; executing it
' stores the integer result on the accessor, sets the resolved flag and hands the same object
' back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' Export makes the class visible to MEF composition under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlClipboardFormatLinkSourceDescResolver
   Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' One action is added, carrying the ExcelCalculated attribute.
        _actions.Add(New action_noparam(ResolverActionAttributes.ExcelCalculated))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClipboardFormatLinkSourceDesc"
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
    ''' Shared and Shadows: reading Id through the base type does not reach this string, which is
    ''' why the overridden TypeId returns it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlclipboardformat.xlclipboardformatlinksourcedesc"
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

        ''' <summary>
        ''' Any accessor that carries parameters is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No input is consulted; the constant 32 is wrapped as an integer result each time.
            Dim accessorResult = IntegerType.Result(32)
            accessor.result = accessorResult
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    
End Class
