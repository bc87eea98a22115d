' Maps a namespace prefix to its namespace URI through a custom XML prefix mappings object, as a
' one-argument script call. InitializeMetadata declares the single Prefix parameter, typed as a
' string. CanHandle admits a step only when the prior result has the prefix mappings type id.
' Execute parses the first accessor parameter, passes it to the late-bound lookup, and stores the
' returned string on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LookupNamespaceResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlprefixmappings_lookupnamespace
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

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            ' Only param1 is read, matching the one parameter registered in InitializeMetadata;
            ' adding a parameter there needs a matching read here.
            Dim prefix As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result As String
            ' Late-bound call on the Object; a missing member or a rejected prefix surfaces as an
            ' exception from the call, and resolved is then left unset.
            result = parent.LookupNamespace(prefix)
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_customxmlprefixmappings_lookupnamespace(ResolverActionAttributes.None)
        Dim parameter As New ElementResolverParameter("Prefix", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LookupNamespace"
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
            Return "office.lookupnamespace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "lookupnamespace"
        End Get
    End Property
End Class
