' Builds the MsoMetaPropertyType entry on the office subject type. The value is an empty Result
' tagged with the meta-property-type type id. That id is the subject type id used by every
' msoMetaPropertyType constant resolver in this set, so those constants hang off the value this
' entry produces. InitializeMetadata registers one nested action, and that action does all the
' resolving.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoMetaPropertyTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with no attributes, whereas the constant resolvers pass DefaultIsConstant.
        Dim noParamAction As action_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoMetaPropertyType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoMetaPropertyTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msometapropertytype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msometapropertytype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids repeat SubjectTypeIds and ResultTypeIds, so change them together with
            ' those properties.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoMetaPropertyTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor carrying any parameter gets False here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result carries only its TypeId and no value, and a new one is made on each call.
            Dim res As Result = New Result()
            res.TypeId = OfficeMsoMetaPropertyTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
