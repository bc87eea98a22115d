' Gives scripts read and write access to the schema collection of a custom XML part, exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action with no
' parameters. Its CanHandle accepts only a previous result of the custom XML part type. Execute
' then either assigns or reads the SchemaCollection property, depending on
' accessor.isSettingValue.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class SchemaCollectionResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlpart_schemacollection As New action_customxmlpart_schemacollection(ResolverActionAttributes.None)
        _actions.Add(action_customxmlpart_schemacollection)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "SchemaCollection"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLSchemaCollectionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.schemacollection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "schemacollection"
        End Get
    End Property
    Public Class action_customxmlpart_schemacollection
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLSchemaCollectionType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment and read take separate paths and leave different result types on the
            ' accessor.
            If (accessor.isSettingValue) Then
                ' On assignment the value, a schema collection, is stored on the part as it is.
                Dim svalue = accessor.value.AnyVal
                Dim subject = accessor.prev.result.Obj
                subject.SchemaCollection = svalue
                ' After an assignment the result is the part itself, passed through from the
                ' previous element. It is not the collection that was just stored.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim val = subject.SchemaCollection
                ' On read, the collection is wrapped with the schema collection type, matching
                ' ResultTypeIds, so that later elements can be matched against that type.
                accessor.result = OfficeCustomXMLSchemaCollectionType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
