' Lets scripts call AppendChildSubtree on an Office CustomXMLNode, passing one string argument.
' The MEF-exported resolver registers one action whose CanHandle accepts a previous result typed
' as a custom XML node. Execute parses the argument, invokes the method by late binding, and
' resolves to an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AppendChildSubtreeResolver


    Inherits AbstractOfficeResolver

    Public Class action_customxmlnode_appendchildsubtree
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            Dim sobj As Object = accessor.prev.result.Obj
            ' param1 is read without checking the argument count, so the method is called with
            ' exactly one argument each time, parsed by ScriptUtils.ParseAccessorParam.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)


            sobj.AppendChildSubtree(param1)


            ' The result is EmptyType rather than the node, so nothing usable follows this call in
            ' a chain.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_customxmlnode_appendchildsubtree(ResolverActionAttributes.None)


        ' Declares the single argument as a string named XML, which is the one value Execute
        ' forwards.
        Dim parameter1 As New ElementResolverParameter("XML", StringType.Id, False)

        action.Add(parameter1)

        Me._actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AppendChildSubtree"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.appendchildsubtree"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "appendchildsubtree"
        End Get
    End Property

End Class
