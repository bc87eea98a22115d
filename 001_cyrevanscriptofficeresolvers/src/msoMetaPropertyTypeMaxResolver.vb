' Supplies the fixed integer 21 as the msoMetaPropertyTypeMax entry of the meta-property-type
' subject. InitializeMetadata registers one zero-parameter action with DefaultIsConstant. That
' action writes the integer Result to the accessor, sets resolved and returns the Result. 21 is
' the highest of the integers returned by the msoMetaPropertyType resolvers shown here, which
' range from 0 up to 21.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeMaxResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The single registration; any other call shape finds no action in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As action_noparam = New action_noparam(ResolverActionAttributes.DefaultIsConstant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeMax"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMetaPropertyTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read the id statically; TypeId returns this value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msometapropertytype.msometapropertytypemax"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoMetaPropertyTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor with one or more parameters is refused here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 21, the largest of the property type values resolved here. The next
            ' lower one is BusinessData (20).
            Dim res As Result = IntegerType.Result(21)
            ' The result is stored before resolved is set and before it is returned.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
