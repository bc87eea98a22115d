' Lets scripts call AppendChildNode on an Office CustomXMLNode with either three or four
' arguments. The MEF-exported resolver registers one action that carries four parameter
' descriptions. The action accepts the element when the previous result is a custom XML node. It
' parses each supplied argument with ScriptUtils.ParseAccessorParam and invokes the method by late
' binding with the same number of arguments. The node itself is kept as the result, so further
' members can be applied to it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AppendChildNodeResolver


    Inherits AbstractOfficeResolver

    Public Class action_customxmlnode_appendchildnode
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
            ' Only three- and four-argument calls are handled. With any other count no call is
            ' made, resolved is not set, and the accessor's existing result is returned.
            If accessor.Has3Params Then

                Dim sobj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)


                ' Arguments are forwarded by position, param1 to param3, in the order they appear
                ' in the script.
                sobj.AppendChildNode(param1, param2, param3)


                ' The previous result, the node that was called on, is carried forward as the
                ' result of this step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then

                Dim sobj As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)


                ' The fourth argument is forwarded only in this branch, and it is parsed the same
                ' way as the first three.
                sobj.AppendChildNode(param1, param2, param3, param4)


                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_customxmlnode_appendchildnode(ResolverActionAttributes.None)


        ' Parameters are added in the same order as Execute reads param1 to param4. Only the third
        ' has a name and a specific type, the custom XML node-type enumeration; the other three
        ' are unnamed generic objects.
        Dim parameter1 As New ElementResolverParameter("", ObjectType.Id, False)

        action.Add(parameter1)

        Dim parameter2 As New ElementResolverParameter("", ObjectType.Id, False)

        action.Add(parameter2)

        Dim parameter3 As New ElementResolverParameter("NodeType", OfficeMsoCustomXMLNodeTypeType.Id, False)

        action.Add(parameter3)

        Dim parameter4 As New ElementResolverParameter("", ObjectType.Id, False)

        action.Add(parameter4)

        Me._actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AppendChildNode"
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

    ''' <summary>
    ''' The shared Id is the lookup key for this resolver, and TypeId returns the same string for
    ''' each instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.appendchildnode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "appendchildnode"
        End Get
    End Property

End Class
