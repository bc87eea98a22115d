' Defines xlCopy as a constant read from an XlCutCopyMode subject with no arguments; it always
' resolves to the integer 1 produced by IntegerType.Result. The Id nests under the parent's
' "excel.xlcutcopymode" by appending ".xlcopy", and xlCut is the sibling constant that yields 2.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlCopyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Property Or Tree combines the two flags bitwise into one attributes value; the parent
        ' XlCutCopyMode action passes Property alone.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property Or ResolverActionAttributes.Tree)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCopy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCutCopyModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcutcopymode.xlcopy"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The "constant" image key is shared by every value resolver in this set.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCutCopyModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Nothing from scope, context or the accessor's parameters feeds the value, so each
            ' call returns an integer result of 1.
            result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
