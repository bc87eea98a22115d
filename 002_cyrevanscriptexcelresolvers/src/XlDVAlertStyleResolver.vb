' Makes XlDVAlertStyle resolvable on an Excel subject, producing a result typed
' ExcelXlDVAlertStyleType.Id. That same type id is the subject of the xlValidAlertStop,
' xlValidAlertWarning and xlValidAlertInformation resolvers, so a script reaches those integer
' constants through the value built here. The single nested action handles only parameterless
' access and answers with a Result holding no value, just the type id. InitializeMetadata is where
' that action gets added to _actions.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver so composition can find it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlDVAlertStyleResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDVAlertStyle"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDVAlertStyleType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldvalertstyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlDVAlertStyleResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xldvalertstyle"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDVAlertStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result()
            r.TypeId = ExcelXlDVAlertStyleType.Id
            ' Setting resolved alongside result marks the access as handled; Execute then returns
            ' the same Result it stored.
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub
End Class
