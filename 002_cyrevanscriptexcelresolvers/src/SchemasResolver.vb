' Reads the Schemas collection of an Excel XML map and returns it typed as an XML schemas
' collection, so later steps can resolve against it. Unlike the other resolvers in this group, it
' derives from AbstractExcelCollectionResolver. Its single action matches on the XML map type id
' and always performs a read, whatever arguments the accessor carries.
Imports System.ComponentModel.Composition
Imports Microsoft.Office.Interop
Imports cyrevan.script.common
Imports cyrevan.script.office
 
<Export(GetType(IElementResolver))> _
Public Class SchemasResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_xmlmap_schemas = New action_xmlmap_schemas(ResolverActionAttributes.none)
        _actions.Add(action_xmlmap_schemas)
        
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Schemas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXmlSchemasType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.schemas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "schemas"
        End Get
    End Property


#Region "SchemasResolver.action_xmlmap_schemas "

    Public Class action_xmlmap_schemas
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXmlSchemasType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Neither the argument count nor isSettingValue is checked, so every call takes the read
        ''' path.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            Dim inst = accessor.prev.result.Obj
            Dim getResult = inst.Schemas
            ' Wrapping with ExcelXmlSchemasType.Result tags the value with the schemas type id.
            ' That id is what a later resolver's CanHandle compares against.
            accessor.result = ExcelXmlSchemasType.Result(getResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

End Class
