' Lets a script read the OwnerDocument of an Office custom XML node. The resolver registers one
' action for the node type. Its CanHandle checks that the previous step's result carries that type
' id. Execute then reads OwnerDocument from the wrapped node and hands it back as a generic object
' result. Execute never checks isSettingValue, so it takes the read path every time it runs.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class OwnerDocumentResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlnode_ownerdocument As New action_customxmlnode_ownerdocument(ResolverActionAttributes.None)
        _actions.Add(action_customxmlnode_ownerdocument)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OwnerDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Execute wraps the document with ObjectType.Result, matching this declared result type rather
    ''' than a specific Office document type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.ownerdocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ownerdocument"
        End Get
    End Property

#Region "Actions"
#Region "action_customxmlnode_ownerdocument"
    Public Class action_customxmlnode_ownerdocument
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Boolean
            Return (accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Script.Common.Scope, context As Script.Common.ElementContext, accessor As Script.Common.ElementAccessor) As Object
            ' The node itself is left unchanged; whatever OwnerDocument returns is wrapped as it
            ' comes.
            Dim obj = accessor.prev.result.Obj
            Dim o = obj.OwnerDocument
            accessor.result = ObjectType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
#End Region

End Class
