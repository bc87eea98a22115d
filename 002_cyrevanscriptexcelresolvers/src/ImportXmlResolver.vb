' Exposes an ImportXml script element that works on an Excel XML map object and returns an
' import-result value. InitializeMetadata registers a single action that takes XML data and an
' overwrite argument. CanHandle accepts the call only when the preceding element produced an
' ExcelXmlMapType result. Execute forwards one or two parsed arguments to the map's ImportXml
' member with late binding. It then wraps the return value, unconverted, as an
' ExcelXlXmlImportResultType result on the accessor for the next element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ImportXmlResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '=========================================================================
        '操作.导入Xml(数据,是否覆盖)
        '操作.导入Xml(数据)
        '数据: String,Xml，数据文件,
        '是否覆盖：Boolean
        '=========================================================================
        Dim action As New action_xmlmap_importxml(ResolverActionAttributes.None)
        ' XmlData is typed as a string while Overwrite uses ObjectType.Id; both are registered
        ' here, yet Execute also handles a call that supplies only the first one.
        Dim param1 As New ElementResolverParameter("XmlData", StringType.Id, False)
        action.Add(param1)
        Dim param2 As New ElementResolverParameter("Overwrite", ObjectType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ImportXml"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlXmlImportResultType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.importxml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "importxml"
        End Get
    End Property

    Public Class action_xmlmap_importxml
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action key, subject type and result type passed here mirror the resolver's
            ' SubjectTypeIds and ResultTypeIds, so keep them in step when either is changed.
            MyBase.New("xmlmap", _
                       attributes, _
                       ExcelXmlMapType.Id, ExcelXlXmlImportResultType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal [context] As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim ok As Boolean = accessor.prev.result.TypeId = ExcelXmlMapType.Id
            If ok Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal [context] As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has1Params is tested first, so a one-argument call imports without an overwrite
            ' value; if neither branch matches, resolved is left untouched and the existing
            ' accessor.result is returned as it was.
            If accessor.Has1Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim r As Object
                r = o.ImportXml(p1)
                ' The raw return of ImportXml is wrapped as is, with no conversion, unlike the
                ' string-returning resolver that applies CStr.
                accessor.result = ExcelXlXmlImportResultType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o As Object = accessor.prev.result.Obj
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r As Object
                ' p2 goes through ParseAccessorParam like p1, so the overwrite value reaches
                ' ImportXml in whatever form that helper produces.
                r = o.ImportXml(p1, p2)
                accessor.result = ExcelXlXmlImportResultType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
