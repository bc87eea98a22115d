' Resolves msoShadow6, an integer member under the OfficeMsoShadowTypeType subject, to 6. MEF
' composition locates the class through the IElementResolver export. InitializeMetadata adds a
' single action, and the control path runs from that action's CanHandle check for zero parameters
' to Execute. Execute writes the literal result and the resolved flag into the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoShadow6Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The action is built with the ResolvedSubject attribute and becomes the only entry in
    ''' _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '1. noparam
        Dim resolver_action As New action_noparam(ResolverActionAttributes.ResolvedSubject)
        _actions.Add(resolver_action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShadow6"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoShadowTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoshadowtype.msoshadow6"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key constant is shared by the msoShadowN resolvers and the line-style
            ' preset resolvers alike.
            Return "constant"
        End Get
    End Property


    '1. no param
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShadowTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only Has0Params is consulted, so any parameterised access is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The returned integer is fixed at 6 and needs no input.
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
