' Exposes a script member named NamespaceURI that reads the NamespaceURI property from five kinds
' of custom XML objects and returns it as a string result. InitializeMetadata registers one nested
' action per subject type. When a script is evaluated, each action's CanHandle compares the type
' id of the preceding result with its own subject id. Execute then takes the underlying object
' from that result, reads the property through late binding, wraps the value with
' StringType.Result and marks the accessor resolved. Only the schema collection action takes an
' argument, an index read from the accessor's first parameter.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it by that interface.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NamespaceURIResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Fills the inherited _actions list, one action per subject type; each subject id used here
    ''' also appears in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_customxmlnode_namespaceuri As New action_customxmlnode_namespaceuri(ResolverActionAttributes.None)
        _actions.Add(a_customxmlnode_namespaceuri)

        Dim a_customxmlpart_namespaceuri As New action_customxmlpart_namespaceuri(ResolverActionAttributes.None)
        _actions.Add(a_customxmlpart_namespaceuri)

        Dim a_customxmlprefixmapping_namespaceuri As New action_customxmlprefixmapping_namespaceuri(ResolverActionAttributes.None)
        _actions.Add(a_customxmlprefixmapping_namespaceuri)

        Dim a_customxmlschema_namespaceuri As New action_customxmlschema_namespaceuri(ResolverActionAttributes.None)
        _actions.Add(a_customxmlschema_namespaceuri)

        Dim a_customxmlschemacollection_namespaceuri As New action_customxmlschemacollection_namespaceuri(ResolverActionAttributes.None)
        ' Declares the single Index argument as an integer; because it is the only parameter
        ' added, Execute reads it from accessor.param1.
        Dim a_customxmlschemacollection_namespaceuri_param_index As New ElementResolverParameter("Index", IntegerType.Id, False)
        a_customxmlschemacollection_namespaceuri.Add(a_customxmlschemacollection_namespaceuri_param_index)
        _actions.Add(a_customxmlschemacollection_namespaceuri)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NamespaceURI"
        End Get
    End Property

    ''' <summary>
    ''' Joined with commas and no spaces into one string of five ids, one for each action registered
    ''' in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLNodeType.Id & "," & OfficeCustomXMLPartType.Id & "," & OfficeCustomXMLPrefixMappingType.Id & "," & OfficeCustomXMLSchemaType.Id & "," & OfficeCustomXMLSchemaCollectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every action here yields a string, so one result type id covers them all.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.namespaceuri"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "namespaceuri"
        End Get
    End Property

    ''' <summary>
    ''' Handles a custom XML node subject; the base constructor receives a label, the attributes,
    ''' the subject type id and the result type id.
    ''' </summary>
    Public Class action_customxmlnode_namespaceuri : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Matching is by exact type id equality, so a preceding result of any other type,
            ' including another custom XML kind, is left to the sibling actions.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' obj is declared As Object, so the property read on the next line is late-bound and
            ' resolved at run time; an object without that member throws then, not at compile
            ' time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim result_obj = obj.NamespaceURI
            ' The raw value is wrapped as a string result, stored on the accessor and flagged
            ' resolved, and the same object is returned, so callers can use either the return
            ' value or the accessor.
            accessor.result = StringType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same steps as the node action, but it claims only results typed as a custom XML part.
    ''' </summary>
    Public Class action_customxmlpart_namespaceuri : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result_obj = obj.NamespaceURI
            accessor.result = StringType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same steps for a prefix mapping subject.
    ''' </summary>
    Public Class action_customxmlprefixmapping_namespaceuri : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmapping", attributes, OfficeCustomXMLPrefixMappingType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result_obj = obj.NamespaceURI
            accessor.result = StringType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same steps for a schema subject.
    ''' </summary>
    Public Class action_customxmlschema_namespaceuri : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim result_obj = obj.NamespaceURI
            accessor.result = StringType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The only action in this resolver that takes an argument; NamespaceURI is read as an indexed
    ''' member, not a plain property.
    ''' </summary>
    Public Class action_customxmlschemacollection_namespaceuri : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' ParseAccessorParam turns the first accessor parameter into the index; for example, a
            ' parsed value of 2 makes the next line call obj.NamespaceURI(2).
            Dim Index = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result_obj = obj.NamespaceURI(Index)
            accessor.result = StringType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
