' Resolves xlValidAlertInformation to the integer 3 on a subject typed ExcelXlDVAlertStyleType.Id,
' which XlDVAlertStyle produces from an Excel subject. Among its siblings on that subject,
' xlValidAlertStop gives 1 and xlValidAlertWarning gives 2. A single parameterless action builds
' the value with IntegerType.Result and records it on the accessor; InitializeMetadata registers
' it with the Constant attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export for the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidAlertInformationResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidAlertInformation"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDVAlertStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id nests under the XlDVAlertStyle resolver's id, excel.xldvalertstyle.
            Return "excel.xldvalertstyle.xlvalidalertinformation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidAlertInformationResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDVAlertStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Access with arguments is declined; only a bare reference resolves.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result holds 3 and is typed IntegerType.Id, matching ResultTypeIds.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
