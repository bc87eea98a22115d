' Supplies xlPriorityHigh, an integer constant whose subject type is ExcelXlPriorityType. Accessed
' without arguments, it resolves to -4127. Its priority siblings Low and Normal resolve to -4134
' and -4143, so all three values in this group are negative and distinct. The outer class
' advertises metadata; the nested action screens the access and returns the value.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported via MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPriorityHighResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, matching the other leaf constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPriorityHigh"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPriorityType.Id

        End Get
    End Property

    ''' <summary>
    ''' Dotted id beneath the prefix "excel.xlpriority"; TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpriority.xlpriorityhigh"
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
            ' The subject is ExcelXlPriorityType.Id and the result is IntegerType.Id, as the
            ' properties above report.
            MyBase.New("noparam", attributes, ExcelXlPriorityType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only zero-parameter access is handled.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed -4127 is wrapped as an integer Result, stored on the accessor with
            ' resolved set, and returned; scope and context go unused.
            Dim actionResult As Result = IntegerType.Result(-4127)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
