' Resolves the Client member of the control OLE usage type to the integer 2. A script reaches it
' by first resolving the OLE usage type on an Office subject through MsoControlOLEUsageResolver,
' then this name on that result. The sibling resolvers in this document give Neither 0, Server 1
' and Both 3.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class msoControlOLEUsageClientResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Constant) : _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoControlOLEUsageClient"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoControlOLEUsageType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is dotted: the OLE usage type's Id followed by the lowercased member name.
            Return "office.msocontrololeusage.msocontrololeusageclient"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver uses the shared "constant" key rather than a member-specific one.
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoControlOLEUsageType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps 2; the accessor receives it and is marked Resolved, and the
            ' same object is returned.
            Dim result = IntegerType.Result(2)
            accessor.Result = result
            accessor.Resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
