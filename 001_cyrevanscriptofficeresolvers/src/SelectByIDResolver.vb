' Lets scripts pick one custom XML part out of a custom XML parts collection by id, exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action that takes a
' string Id. CanHandle accepts only a previous result of the custom XML parts type. Execute calls
' SelectByID on that collection and wraps what comes back as a custom XML part.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class SelectByIDResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlparts_selectbyid As New action_customxmlparts_selectbyid(ResolverActionAttributes.None)
        Dim p0 As IElementResolverParameter = New ElementResolverParameter("Id", StringType.Id, False)
        action_customxmlparts_selectbyid.Add(p0)
        _actions.Add(action_customxmlparts_selectbyid)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "SelectByID"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPartsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectbyid"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectbyid"
        End Get
    End Property
    Public Class action_customxmlparts_selectbyid
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, OfficeCustomXMLPartType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' The Id is read from the first accessor parameter and converted by
            ' ScriptUtils.ParseAccessorParam before the call.
            Dim Id = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim ret = subject.SelectByID(Id)
            ' Wrapping the return value as OfficeCustomXMLPartType lets later elements match it by
            ' type; for example, the SchemaCollection action accepts exactly that type.
            accessor.result = OfficeCustomXMLPartType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
