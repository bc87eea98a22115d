' Exposes a script step named SelectByNamespace that takes a custom XML parts value from the
' previous step, calls SelectByNamespace on the wrapped object with one string argument, and wraps
' the answer again as a custom XML parts value. The Export attribute lets a MEF container find the
' class as an IElementResolver. InitializeMetadata registers the single action. That action's
' CanHandle decides by the previous result's type id, and its Execute makes the call and records
' the result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectByNamespaceResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Builds the action and its one parameter; keep this list in step with Execute, which reads
    ''' only param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action As action_customxmlparts_selectbynamespace
        Dim parameter As ElementResolverParameter

        action = New action_customxmlparts_selectbynamespace(ResolverActionAttributes.None)
        parameter = New ElementResolverParameter("NamespaceURI", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectByNamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPartsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLPartsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selectbynamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selectbynamespace"
        End Get
    End Property

    Public Class action_customxmlparts_selectbynamespace
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones the resolver reports
            ' through SubjectTypeIds and ResultTypeIds, so change them together.
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id, OfficeCustomXMLPartsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj, obj1 As Object
            obj = accessor.prev.result.Obj
            obj1 = ParseAccessorParam(accessor.param1)

            ' Late-bound call on Object, so SelectByNamespace is looked up by name at run time on
            ' whatever object the previous step held.
            Dim obj2 As Object = obj.SelectByNamespace(obj1)

            accessor.result = OfficeCustomXMLPartsType.Result(obj2)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
