' Surfaces the IsRequired flag of a meta-property value as a Boolean script result. The nested
' action accepts only a step whose previous result carries the meta-property type id. It reads
' IsRequired from the wrapped object, wraps the value via BooleanType.Result, stores it on the
' accessor and marks it resolved. InitializeMetadata adds this single action to the inherited
' _actions list.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsRequiredResolver
    Inherits AbstractOfficeResolver

    Public Class action_metaproperty_isrequired
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and accessor.prev.result must exist. A previous result
            ' of any other type id is refused here, so Execute never sees it.
            If (accessor.prev.result.TypeId = OfficeMetaPropertyType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsRequired
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            ' The returned object is the one just stored in accessor.result, and resolved is
            ' already True when the method returns.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_metaproperty_isrequired(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsRequired"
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
            Return "office.isrequired"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsRequiredResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isrequired"
        End Get
    End Property
End Class
