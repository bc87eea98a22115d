' Lets a script look up one metadata property by its internal name on a meta-properties collection
' produced by the previous chain step. The found item is returned typed as a single meta-property.
' The exported resolver registers one action with one string parameter. CanHandle checks that the
' preceding result is a meta-properties value. Execute calls GetItemByInternalName, wraps the item
' with the meta-property type and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetItemByInternalNameResolver
    Inherits AbstractOfficeResolver
    Public Class action_metaproperties_getitembyinternalname
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result differ: a collection type goes in and a single-item type comes
            ' out.
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id, OfficeMetaPropertyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objMetaProperties = accessor.prev.result.Obj
            Dim _InternalName = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objMetaProperties.GetItemByInternalName(_InternalName)
            ' Wrapping with OfficeMetaPropertyType gives the result that type id, so a following
            ' action whose CanHandle tests that id can continue the chain.
            accessor.result = OfficeMetaPropertyType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_metaproperties_getitembyinternalname(ResolverActionAttributes.None)
        ' InternalName is the only argument and is read in Execute as param1.
        Dim param1 As New ElementResolverParameter("InternalName", StringType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetItemByInternalName"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMetaPropertiesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This matches the result type id handed to the action's base constructor.
            Return OfficeMetaPropertyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.getitembyinternalname"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getitembyinternalname"
        End Get
    End Property

End Class
