' Exposes a Node script member on custom XML validation errors. The single action accepts a
' preceding validation-error result, reads the object's Node property through late binding and
' returns it wrapped as a custom XML node result. The result type differs from the subject type,
' so the output feeds node actions such as NextSibling or NodeValue rather than this resolver
' again.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NodeResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so Execute reads no accessor params and the property is read
        ' without arguments.
        Dim a_customxmlvalidationerror_node As New action_customxmlvalidationerror_node(ResolverActionAttributes.None)
        _actions.Add(a_customxmlvalidationerror_node)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Node"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLValidationErrorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.node"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "node"
        End Get
    End Property

    Public Class action_customxmlvalidationerror_node : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are a label, the attributes, the subject type id and the result type id,
            ' the same shape every action in these resolvers uses.
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, OfficeCustomXMLNodeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound property read on the underlying validation error object.
            Dim result_obj = obj.Node
            accessor.result = OfficeCustomXMLNodeType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
