' Lets a script call RemoveChild on a custom XML node, passing one argument. InitializeMetadata
' builds the action and declares a single Child parameter typed as a custom XML node before
' registering it. CanHandle accepts the element only when the previous result is a custom XML
' node. Execute parses the accessor's first argument, passes it to the late-bound RemoveChild and
' stores an empty, resolved result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported with MEF under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RemoveChildResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_customxmlnode_removechild(ResolverActionAttributes.None)
        ' Declares the one parameter, named Child with the custom XML node type id; Execute reads
        ' its value from param1.
        a1.Add(New ElementResolverParameter("Child", OfficeCustomXMLNodeType.Id, False))
        MyClass._actions.Add(a1)
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RemoveChild"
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

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.removechild"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemoveChildResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "removechild"
        End Get
    End Property

    ' Nested Types
    Public Class action_customxmlnode_removechild
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch checks only the subject's type id, not the argument's.
            If (accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' ParseAccessorParam converts param1, and the value goes to the call as is; nothing
            ' here checks it against the declared node type.
            Dim v1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on Object; a wrong argument type surfaces as a run-time failure from
            ' the subject.
            subject.RemoveChild(v1)

            ' An empty result is stored, so the subject node is not the element's value.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
