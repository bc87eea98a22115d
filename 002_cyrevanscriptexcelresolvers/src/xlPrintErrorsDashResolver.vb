' Supplies xlPrintErrorsDash, an integer constant whose subject is the ExcelXlPrintErrorsType
' value from XlPrintErrorsResolver. Without arguments it resolves to 2. That sits between Blank at
' 1 and NA at 3 among the print-error constants. The outer class advertises names and type ids,
' and the nested action checks the access and returns the fixed integer.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported via MEF under the IElementResolver contract for discovery.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPrintErrorsDashResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as Queriable, whereas the group resolver uses None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPrintErrorsDash"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPrintErrorsType.Id

        End Get
    End Property

    ''' <summary>
    ''' A dotted child of "excel.xlprinterrors"; TypeId returns this value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlprinterrors.xlprinterrorsdash"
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
            ' Binds "noparam" to the print-errors subject and an integer result.
            MyBase.New("noparam", attributes, ExcelXlPrintErrorsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter access is accepted.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed literal 2 is wrapped as an integer Result, stored on the accessor with
            ' resolved set, and returned; scope and context are unused.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
