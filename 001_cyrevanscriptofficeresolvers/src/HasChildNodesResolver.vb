' Answers whether a custom XML node from the previous step has child nodes, returning its
' HasChildNodes member as a boolean result. The class is exported for MEF as an IElementResolver.
' InitializeMetadata adds one get action with no parameters. That action's CanHandle checks the
' previous result's type id, and its Execute reads the member and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class HasChildNodesResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_customxmlnode_haschildnodes(ResolverActionAttributes.DefaultGet)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasChildNodes"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this same shared value, so the identifier is the same whether it is read from
    ''' the class or from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.haschildnodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "haschildnodes"
        End Get
    End Property

    ' <action subject="customxmlnode" result="boolean">

    Class action_customxmlnode_haschildnodes
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any other previous result type makes the action decline, so Execute only receives
            ' objects tagged with the custom XML node type id.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj

            Dim prop = subj.HasChildNodes

            ' The raw member value is handed to BooleanType.Result unchanged, with no conversion
            ' here.
            accessor.result = BooleanType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
