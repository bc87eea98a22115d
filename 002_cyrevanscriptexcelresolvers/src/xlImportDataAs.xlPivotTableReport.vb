' Resolves the xlPivotTableReport constant to the integer 1 when its subject is the XlImportDataAs
' type. The class is exported over MEF as an IElementResolver, and InitializeMetadata registers
' one action flagged Constant. That action accepts only uses without parameters and stores an
' integer Result on the accessor. Its SubjectTypeIds equals the result type of
' XlImportDataAsResolver, so scripts reach it through that element rather than through XlIMEMode.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPivotTableReportResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute differs from the None on XlImportDataAsResolver and goes with the
        ' "constant" image key.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPivotTableReport"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlImportDataAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is nested under excel.xlimportdataas, the id of its parent type.
            Return "excel.xlimportdataas.xlpivottablereport"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id is written fully qualified here. It must stay equal to ResultTypeIds,
            ' just as the subject id must match SubjectTypeIds.
            MyBase.New("noparam", attributes, ExcelXlImportDataAsType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters cause a False return, and this action is not used.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed value is 1. It is stored on the accessor with resolved set, and Execute
            ' returns that stored Result.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
