' Lets a script call GetInfo on a document-inspector value from the previous chain step, passing a
' name and a description argument, and yields no value of its own. The exported resolver registers
' one action with two string parameters. CanHandle accepts the action only when the preceding
' result has the document-inspector type id. Execute parses both arguments, makes the call, then
' records an empty result and sets resolved so the chain treats the step as finished.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetInfoResolver
    Inherits AbstractOfficeResolver
    Public Class action_idocumentinspector_getinfo
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id is EmptyType.Id, so the action is declared to produce nothing
            ' usable by a later step.
            MyBase.New("idocumentinspector", attributes, OfficeIDocumentInspectorType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeIDocumentInspectorType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objIDocumentInspector = accessor.prev.result.Obj
            Dim _Name = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim _Desc = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Nothing is taken from this call; only its side effects on the inspector object
            ' count.
            objIDocumentInspector.GetInfo(_Name,_Desc)
            ' The accessor still receives a result object, an empty one, rather than being left
            ' unset.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_idocumentinspector_getinfo(ResolverActionAttributes.None)
        ' Name is added first and Desc second, which is why Execute reads them as param1 and
        ' param2.
        Dim param1 As New ElementResolverParameter("Name", StringType.Id, False)
        action1.Add(param1)
        Dim param2 As New ElementResolverParameter("Desc", StringType.Id, False)
        action1.Add(param2)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetInfo"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIDocumentInspectorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getinfo"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getinfo"
        End Get
    End Property

End Class
