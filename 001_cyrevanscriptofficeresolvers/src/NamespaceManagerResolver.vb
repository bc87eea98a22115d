' Gives script code the NamespaceManager of a custom XML part, handing it on as a prefix-mappings
' result so that a later step can work on it. MEF exports the class as an IElementResolver.
' InitializeMetadata registers its single action, which accepts only a previous result typed as a
' custom XML part.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class NamespaceManagerResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_customxmlpart_namespacemanager(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NamespaceManager"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLPrefixMappingsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.namespacemanager"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "namespacemanager"
        End Get
    End Property

    ''' <summary>
    ''' This action is read-only: Execute has no isSettingValue branch, so even a set request
    ''' returns the part's NamespaceManager.
    ''' </summary>
    Public Class action_customxmlpart_namespacemanager
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLPrefixMappingsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeCustomXMLPartType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.NamespaceManager
            ' Wrapping the value with OfficeCustomXMLPrefixMappingsType.Result makes the next
            ' step's result carry the prefix-mappings type, which matches ResultTypeIds and is the
            ' type a following CanHandle would compare against.
            accessor.result = OfficeCustomXMLPrefixMappingsType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_customxmlpart_namespacemanager

End Class 'NamespaceManagerResolver
