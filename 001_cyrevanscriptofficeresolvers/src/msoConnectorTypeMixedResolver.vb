' Resolves the TypeMixed member of the connector type to -2, the only negative value among the
' connector members in this document; the others are 1, 2 and 3. Like its siblings, the class is
' exported through MEF, takes the connector type as its subject, and returns an IntegerType result
' from one Constant action.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoConnectorTypeMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoConnectorTypeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoConnectorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the parent-plus-lowercased-name pattern: MsoConnectorTypeResolver.Id,
            ' a dot, then msoconnectortypemixed.
            Return "office.msoconnectortype.msoconnectortypemixed"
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

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoConnectorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The negative literal is passed straight to IntegerType.Result; no sign handling or
            ' range check happens here.
            Dim result = IntegerType.Result(-2)
            accessor.Result = result
            ' Result and Resolved are both set on the accessor, and the returned object is the one
            ' just stored.
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
