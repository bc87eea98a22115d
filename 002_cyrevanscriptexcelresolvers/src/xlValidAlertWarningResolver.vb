' Resolves xlValidAlertWarning to the integer 2 on a subject typed ExcelXlDVAlertStyleType.Id,
' between xlValidAlertStop at 1 and xlValidAlertInformation at 3. Its only action refuses any
' access that carries parameters, then writes an IntegerType result to the accessor and flags it
' resolved. The action is registered, with the Constant attribute, in InitializeMetadata.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export; the container finds it through the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidAlertWarningResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidAlertWarning"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject type must be the alert-style type returned by XlDVAlertStyle, not ExcelType
    ''' itself.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDVAlertStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldvalertstyle.xlvalidalertwarning"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidAlertWarningResolver.Id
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
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The same Result object becomes accessor.result and the return value.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag, as on its alert-style siblings.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
