' Lets a script read XlWindowType from an Excel subject without arguments; the result is typed
' ExcelXlWindowTypeType and carries no value of its own. InitializeMetadata registers one
' action_noparam, whose CanHandle admits only parameterless access and whose Execute builds that
' typed Result and marks the accessor resolved. Five constant resolvers among these take this type
' as their subject: xlChartAsWindow, xlChartInPlace, xlClipboard, xlInfo and xlWorkbook.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export makes this class available to any composition that imports IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlWindowTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Unspecified))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlWindowType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlWindowTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwindowtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlwindowtype"
        End Get
    End Property


#Region "actions"

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' In the order shown, the two ids equal SubjectTypeIds and then ResultTypeIds of the
            ' outer class.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlWindowTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim resultValue As Result = New Result()
            ' Only the type id is set; the Result gets no value here.
            resultValue.TypeId = ExcelXlWindowTypeType.Id

            ' Must assign the result...
            accessor.result = resultValue
            ' Must mark the accessor as resolved...
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#End Region
End Class
