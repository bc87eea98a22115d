' Lets a script call XmlImportXml on an Excel workbook object and receive an XML import result.
' InitializeMetadata declares the single action with four positional parameters. At run time
' CanHandle accepts only a previous result whose type id is the workbook type. Execute picks a
' branch by how many parameters the accessor carries, parses each parameter with
' ScriptUtils.ParseAccessorParam and passes them in order to the workbook's XmlImportXml through
' late binding. The returned object is wrapped as an ExcelXlXmlImportResultType result and the
' accessor is marked resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XmlImportXmlResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_workbook_xmlimportxml(ResolverActionAttributes.None)

        ' Parameters are added in the order Execute forwards them: Data becomes param1, ImportMap
        ' param2, Overwrite param3 and Destination param4, so reordering these lines changes which
        ' value reaches each argument.
        Dim p1 = New ElementResolverParameter("Data", StringType.Id, False)
        action.Add(p1)
        Dim p2 = New ElementResolverParameter("ImportMap", ExcelXmlMapType.Id, False)
        action.Add(p2)
        Dim p3 = New ElementResolverParameter("Overwrite", ObjectType.Id, False)
        action.Add(p3)
        Dim p4 = New ElementResolverParameter("Destination", ObjectType.Id, False)
        action.Add(p4)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XmlImportXml"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlXmlImportResultType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xmlimportxml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xmlimportxml"
        End Get
    End Property

    ''' <summary>
    ''' Action that binds the workbook subject type to the import-result type, matching the
    ''' enclosing resolver's SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Public Class action_workbook_xmlimportxml
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelXlXmlImportResultType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The checks run in the order two, three, four, and the first one that reports true
            ' decides how many arguments are sent. If none holds, nothing is called, resolved is
            ' not set here, and whatever accessor.result already held is returned.
            If accessor.Has2Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' This is a late-bound call: the member is found by name at run time and receives
                ' exactly the two parsed values.
                Dim r As Object = item.XmlImportXml(prm1, prm2)
                accessor.result = ExcelXlXmlImportResultType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim prm3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim r As Object = item.XmlImportXml(prm1, prm2, prm3)
                accessor.result = ExcelXlXmlImportResultType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim prm3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim prm4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four-argument form passes Destination last, in the same position it was
                ' declared in InitializeMetadata.
                Dim r As Object = item.XmlImportXml(prm1, prm2, prm3, prm4)
                accessor.result = ExcelXlXmlImportResultType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
