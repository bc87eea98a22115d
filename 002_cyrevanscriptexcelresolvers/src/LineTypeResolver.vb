' Exposes the LineType property of an Excel pivot line to scripts, returning it under the
' XlPivotLineType result type rather than as a generic object. One action is registered: it
' accepts a step only when the previous element is a pivot line, then reads the property by late
' binding.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class LineTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotline_linetype = New action_pivotline_linetype(ResolverActionAttributes.None)
        _actions.Add(action_pivotline_linetype)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LineType"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotLineType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotLineTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.linetype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "linetype"
        End Get
    End Property

    Public Class action_pivotline_linetype
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed to the base match SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("pivotline", attributes, ExcelPivotLineType.Id, ExcelXlPivotLineTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotLineType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' There is no assignment branch, because isSettingValue is not consulted; the property is
        ''' always read and then wrapped as an XlPivotLineType result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objAny1 As Object = accessor.prev.result.Obj
            Dim res = objAny1.LineType
            accessor.result = ExcelXlPivotLineTypeType.Result(res)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
