' Reads the DocumentElement member of a custom XML part and returns it to the script engine as a
' custom XML node result. The class is exported through MEF under the IElementResolver contract,
' so a host that composes that contract can find it. Its Id, Name and type-id properties describe
' it, and InitializeMetadata registers the one nested action that does the work. That action's
' CanHandle accepts the step only when the previous result is a custom XML part. Its Execute then
' reads the member late-bound and stores the wrapped node on the shared accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DocumentElementResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.documentelement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DocumentElementResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "documentelement"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The action's key "customxmlpart" and its type ids match SubjectTypeIds and ResultTypeIds
        ' below, so this is the resolver's only route to DocumentElement.
        Dim actioncustomxmlpart As New action_customxmlpart_documentelement(0)
        Me._actions.Add(actioncustomxmlpart)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DocumentElement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Class action_customxmlpart_documentelement
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides. accessor.prev and its result
            ' must already be set, or this check fails with a null reference.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim targetObj As Object = accessor.prev.result.Obj
            ' This is a late-bound call on Object. If the runtime object has no DocumentElement
            ' member, the call fails at run time, not at compile time.
            Dim result As Object = targetObj.DocumentElement
            accessor.result = OfficeCustomXMLNodeType.Result(result)
            ' The same wrapped value is both stored on the accessor and returned, so the caller
            ' can read it from either place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
