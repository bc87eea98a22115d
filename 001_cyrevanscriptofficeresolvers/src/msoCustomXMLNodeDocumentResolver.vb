' Resolves msoCustomXMLNodeDocument, accessed without arguments on the MsoCustomXMLNodeType type,
' to the integer 9. The class registers one Constant action. That action's CanHandle admits only
' zero-parameter accesses. Its Execute writes a new IntegerType result and the resolved flag onto
' the accessor before returning the same object. Scope and context play no part in the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoCustomXMLNodeDocumentResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag, shared with the other node-type members.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoCustomXMLNodeDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoCustomXMLNodeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The member's Id under the office.msocustomxmlnodetype prefix.
            Return "office.msocustomxmlnodetype.msocustomxmlnodedocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoCustomXMLNodeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Overloads Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any supplied parameter fails this check.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Overloads Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Value 9, the highest of the node-type constants shown.
            Dim ret As Result = IntegerType.Result(9)
            accessor.result = ret
            ' Without resolved set, the stored result would not be marked as the outcome of the
            ' access.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
