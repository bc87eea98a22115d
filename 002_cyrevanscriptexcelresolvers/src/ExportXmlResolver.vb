' Lets a script call ExportXml on an XML map and get the outcome back as an XML export result. MEF
' discovers the class through its Export attribute as an IElementResolver. InitializeMetadata
' registers a single action with one Data parameter. That action only accepts steps whose previous
' result has the XML map type id.
Imports cyrevan.script.common

'# ExportXml
'- Excel TypeDefs: XmlMap
' | Object             | signature    | impl  | description                      |
' | XmlMap             |              | done  | Exports the XML data mapped to   |
'                          the cells of the XML Map.

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ExportXmlResolver
    Inherits AbstractExcelResolver

    ' xmlmap
    Public Class action_xmlmap_exportxml
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXlXmlExportResultType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelXmlMapType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Unlike the Export resolver, there is no branch on argument count. param1 is always
        ''' parsed and passed as the single argument, and any further parameters are ignored.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim value As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call is late bound on Object, so the ExportXml member is looked up on the actual
            ' map object at run time.
            Dim newValue = value.ExportXml(param1)
            accessor.result = ExcelXlXmlExportResultType.Result(newValue)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Data is declared as a string and not optional, and it is the one argument Execute
        ' forwards.
        Dim action As New action_xmlmap_exportxml(ResolverActionAttributes.None)
        'ExportXml(Data)
        '                               Name       TypeId          Optional  DefaultValue
        action.Add(New ElementResolverParameter("Data", StringType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExportXml"
        End Get
    End Property

    ' Define subject type ids for this resolver
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlXmlExportResultType.Id
        End Get
    End Property

    ' Define resolver Id
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.exportxml"
        End Get
    End Property

    ' Define resolver Id
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "exportxml"
        End Get
    End Property

End Class
