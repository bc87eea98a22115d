' Wraps a late-bound LookupPrefix call on a custom XML prefix mappings object as a one-argument
' script action that returns a string. It follows the same path as LookupNamespaceResolver, with
' the argument registered as NamespaceURI. InitializeMetadata declares the parameter, CanHandle
' checks the prior result's type id, and Execute parses param1, calls the object and stores the
' wrapped string. Both resolvers share the same subject and result type ids, so their Name and Id
' are what tell them apart.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LookupPrefixResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlprefixmappings_lookupprefix
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The prior step's result object is the receiver; CanHandle has already checked its
        ''' TypeId, so no further check is made here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            Dim namespaceURI As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result As String
            result = parent.LookupPrefix(namespaceURI)
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_customxmlprefixmappings_lookupprefix(ResolverActionAttributes.None)
        ' NamespaceURI is the label exposed to scripts; Execute reads the value by position from
        ' param1, not by this name.
        Dim parameter As New ElementResolverParameter("NamespaceURI", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LookupPrefix"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLPrefixMappingsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.lookupprefix"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lookupprefix"
        End Get
    End Property
End Class
