' Returns the ContentTypeProperties of an Excel workbook as an Office meta-properties result. The
' result type comes from the cyrevan.script.office namespace, which is why that import sits beside
' the common one. The resolver is MEF-exported as an IElementResolver and registers one nested
' action. That action accepts only a previous result typed as an Excel workbook, reads the
' property through late binding and wraps it. There is no write path.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class ContentTypePropertiesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action in the resolver, so workbooks are the only subject this element
        ' resolves.
        Dim action As New action_workbook_contenttypeproperties(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ContentTypeProperties"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMetaPropertiesType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.contenttypeproperties"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "contenttypeproperties"
        End Get
    End Property

    Class action_workbook_contenttypeproperties
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeMetaPropertiesType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The check compares type ids exactly, so a workbook wrapped under a generic object
            ' type does not qualify.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim subj As Object = accessor.prev.result.Obj
            ' The call is late-bound on Object, and a script assignment also lands here because
            ' Execute ignores isSettingValue.
            Dim result = subj.ContentTypeProperties()
            ' Wrapping under OfficeMetaPropertiesType.Id makes the next element in the chain
            ' resolve against the Office meta-properties type rather than an Excel one.
            accessor.result = OfficeMetaPropertiesType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
