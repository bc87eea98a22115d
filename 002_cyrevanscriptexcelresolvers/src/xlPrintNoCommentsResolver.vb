' Supplies xlPrintNoComments, an integer constant under the XlPrintLocation group. Its subject
' type is the one XlPrintLocationResolver stamps on its result. Accessed with no arguments, it
' resolves to -4142. Unlike its siblings InPlace (16) and SheetEnd (1), that value is negative.
' The outer class advertises metadata, and the nested action performs the check and builds the
' value.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported to MEF for discovery as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintNoCommentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, the same as every leaf constant here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintNoComments"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPrintLocationType.Id

        End Get
    End Property

    ''' <summary>
    ''' A dotted child of "excel.xlprintlocation"; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprintlocation.xlprintnocomments"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPrintLocationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only parameterless access.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The negative literal -4142 passes through IntegerType.Result unchanged in this code.
            ' The Result is saved on the accessor, marked resolved and returned.
            Dim actionResult As Result = IntegerType.Result(-4142)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
