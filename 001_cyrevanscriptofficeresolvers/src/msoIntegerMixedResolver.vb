' Supplies the fixed integer 32768 as the msoIntegerMixed entry of the mixed-type subject,
' OfficeMsoMixedTypeType, not of the meta-property-type subject that the neighbouring resolvers
' use. InitializeMetadata registers one zero-parameter action with the DefaultIsConstant
' attribute. That action builds the integer Result, stores it on the accessor, marks it resolved
' and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under the IElementResolver contract lets a composition container find this class
''' without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoIntegerMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As action_noparam = New action_noparam(ResolverActionAttributes.DefaultIsConstant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoIntegerMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMixedTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msomixedtype.msointegermixed"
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
            ' Must match the enclosing resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoMixedTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A fresh Result is made per call; it is stored on the accessor and returned as the
            ' same object.
            Dim res As Result = IntegerType.Result(32768)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
