' Surfaces the IsReadOnly flag of a meta-property value as a Boolean script result. The single
' nested action matches only when the previous step's result carries the meta-property type id. It
' reads IsReadOnly from the wrapped object, wraps the value with BooleanType.Result, stores it on
' the accessor and marks it resolved. InitializeMetadata registers that action, and the resolver's
' properties describe it by name, id and image key.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsReadOnlyResolver
    Inherits AbstractOfficeResolver

    Public Class action_metaproperty_isreadonly
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject key "metaproperty" and these type ids declare that this action consumes
            ' a meta-property value and yields a Boolean.
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeMetaPropertyType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' No type check happens here. The action depends on CanHandle having matched
            ' OfficeMetaPropertyType.Id before Execute is called.
            Dim prop = obj.IsReadOnly
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_metaproperty_isreadonly(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsReadOnly"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMetaPropertyType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.isreadonly"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsReadOnlyResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isreadonly"
        End Get
    End Property
End Class
