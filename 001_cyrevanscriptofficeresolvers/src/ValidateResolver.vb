' Gives scripts a Validate member on three subjects: custom XML schema collections, meta-property
' collections and single meta-properties. The exported resolver holds one action per subject, and
' each matches on the previous result's TypeId and reads Validate from the wrapped object by late
' binding. The schema collection action wraps what it gets as a Boolean, while the two
' meta-property actions wrap it as a String, which is why ResultTypeIds lists both types. None of
' the actions writes a value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ValidateResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The actions are appended in the same order as the ids in SubjectTypeIds.
        Dim action As New action_customxmlschemacollection_validate(Nothing)
        _actions.Add(action)

        Dim action1 As New action_metaproperties_validate(Nothing)
        _actions.Add(action1)

        Dim action2 As New action_metaproperty_validate(Nothing)
        _actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Validate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Three subject ids are comma-joined, one for each action added in InitializeMetadata.
            Return OfficeCustomXMLSchemaCollectionType.Id + "," + OfficeMetaPropertiesType.Id + "," + OfficeMetaPropertyType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This is the union of the actions' result types, not one entry per subject: Boolean
            ' for the schema collection, and String for both meta-property actions.
            Return BooleanType.Id + "," + StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The shared id is "office.validate", and TypeId returns the same string.
            Return "office.validate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ValidateResolver.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "validate"
        End Get
    End Property

    Public Class action_customxmlschemacollection_validate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id is BooleanType here, unlike the String used by the two actions below.
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This action is picked only when the previous step produced a schema collection.
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' Validate is written without parentheses, and under late binding it still resolves at
            ' run time to a parameterless member of that name on the object.
            Dim value As Object = prevObj.Validate
            ' Whatever Validate returns is handed unchanged to BooleanType.Result.
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_metaproperties_validate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This action is picked only for a meta-properties collection subject.
            If accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' This is the same late-bound access as above, but the value is wrapped as a String
            ' rather than a Boolean.
            Dim value As Object = prevObj.Validate
            accessor.result = StringType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_metaproperty_validate
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This action applies to a single meta-property. The TypeId must equal
            ' OfficeMetaPropertyType.Id exactly.
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' This is a late-bound read of Validate on the single property. The value becomes a
            ' String result, and resolved is set only if the read succeeds.
            Dim value As Object = prevObj.Validate
            accessor.result = StringType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
