' Resolves the Prefix of a custom XML prefix mapping into a script string value, and is exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action. Its CanHandle
' accepts only a previous result whose type id is OfficeCustomXMLPrefixMappingType, and its
' Execute reads Prefix from the wrapped object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PrefixResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only one action is registered, so this resolver's action list covers just the prefix mapping
    ''' subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_customxmlprefixmapping_prefix as New action_customxmlprefixmapping_prefix(0)
        _actions.Add(action_customxmlprefixmapping_prefix)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Prefix"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCustomXMLPrefixMappingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.prefix"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PrefixResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "prefix"
        End Get
    End Property

    Public Class action_customxmlprefixmapping_prefix
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customxmlprefixmapping", attributes,OfficeCustomXMLPrefixMappingType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact type id comparison against the prefix mapping type; Execute relies on this and
            ' does no type check of its own.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Read-only: Execute never looks at isSettingValue, so even in set mode it fetches Prefix,
        ''' wraps it as a StringType result and marks the accessor resolved; the returned object is
        ''' the one stored in accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                Dim cur_value = .Prefix
                accessor.result = StringType.Result(cur_value)
                accessor.resolved = True
            End With
            Return accessor.result

        End Function
    End Class

End Class
