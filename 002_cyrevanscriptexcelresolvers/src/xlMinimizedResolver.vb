' Provides xlMinimized, a fixed integer member on ExcelXlWindowStateType values, reached from the
' result of XlWindowStateResolver. One action_noparam is registered; it accepts only
' zero-parameter access and resolves to -4140. That value is distinct from xlMaximized at -4137
' and xlNormal at -4143 on the same subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under the IElementResolver contract, the same contract every resolver here uses.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMinimizedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.VisibleInObjectMenu))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMinimized"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWindowStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is excel.xlwindowstate plus the lowercased Name, the scheme shared with the
            ' other window state constants.
            Return "excel.xlwindowstate.xlminimized"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


#Region "actions"

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlWindowStateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with arguments is declined here with False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Worked case: xlMinimized with no arguments evaluates to the integer -4140.
            Dim resultValue As Result = IntegerType.Result(-4140)

            ' Must assign the result...
            accessor.result = resultValue
            ' Must mark the accessor as resolved...
            accessor.resolved = True
            ' The caller receives accessor.result as set above.
            Return accessor.result
        End Function

    End Class

#End Region
End Class
