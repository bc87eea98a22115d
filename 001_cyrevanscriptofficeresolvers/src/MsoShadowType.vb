' Resolves a parameterless reference on an Office subject into a value typed as
' OfficeMsoShadowTypeType. The Export attribute lets MEF composition discover the class as an
' IElementResolver. InitializeMetadata registers one nested action. That action's CanHandle
' accepts only zero-parameter accesses, and its Execute writes a typed Result into the accessor.
' The result type produced here is the subject type declared by the msoShadowN and msoShadowMixed
' resolvers.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class MsoShadowTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        '1. noparam
        Dim resolver_action As New action_noparam(0)
        _actions.Add(resolver_action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoShadowType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoShadowTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    ''' <summary>
    ''' This Id is the prefix of the member resolvers' ids, for example
    ''' office.msoshadowtype.msoshadow3.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoshadowtype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoshadowtype"
        End Get
    End Property


    '1. no param
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoShadowTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result gets only a TypeId and no value, so it marks a type rather than carrying
            ' data.
            Dim result = New Result()
            result.TypeId = OfficeMsoShadowTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
