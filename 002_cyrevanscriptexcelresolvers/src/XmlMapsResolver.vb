' Resolves the XmlMaps collection of an Excel workbook. The single action takes no parameters and
' accepts only a previous result typed as a workbook. It reads the workbook's XmlMaps through late
' binding, wraps it as an ExcelXmlMapsType result and marks the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XmlMapsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_workbook_xmlmaps(ResolverActionAttributes.None)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XmlMaps"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlMapsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xmlmaps"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xmlmaps"
        End Get
    End Property

    ''' <summary>
    ''' The action's workbook and XML-maps type ids repeat those declared by the resolver, which
    ''' keeps the matching in CanHandle consistent with the metadata.
    ''' </summary>
    Public Class action_workbook_xmlmaps
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXmlMapsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim item As Object = accessor.prev.result.Obj
            ' This late-bound property read takes no arguments, so any parameters on the accessor
            ' are ignored.
            Dim r As Object = item.XmlMaps
            ' Wrapping the value under the collection type id lets later steps chain further
            ' resolvers onto it.
            accessor.result = ExcelXmlMapsType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
