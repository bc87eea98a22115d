' Exposes the MsoCustomXMLNodeType enum to scripts as a type reachable from an Office subject. The
' single action registered in InitializeMetadata matches only an access with no parameters. Its
' Execute stores a Result typed as OfficeMsoCustomXMLNodeTypeType.Id on the accessor, marks the
' accessor resolved and returns that Result. Seven node-type constants name this type id as their
' SubjectTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Export makes MEF composition supply this resolver wherever IElementResolver implementations are
''' imported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoCustomXMLNodeTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, unlike the member resolvers, which
        ' register with Constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoCustomXMLNodeType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCustomXMLNodeTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The member constants build their Ids on this prefix, e.g.
            ' office.msocustomxmlnodetype.msocustomxmlnodetext.
            Return "office.msocustomxmlnodetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msocustomxmlnodetype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCustomXMLNodeTypeType.Id)
        End Sub

        Public Overrides Overloads Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with arguments, e.g. MsoCustomXMLNodeType(1), is refused here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Overloads Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim ret As New Result()
            ' TypeId alone identifies the result; no value is attached.
            ret.TypeId = OfficeMsoCustomXMLNodeTypeType.Id
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
