' Produces the integer 3 for msoButtonIconAndCaption, a constant hung off subjects of
' OfficeMsoButtonStyleType, the result type of MsoButtonStyleResolver. Registration in
' InitializeMetadata adds a single parameterless action. CanHandle lets that action run only when
' no arguments are given. Execute builds an IntegerType result and leaves it on the accessor,
' marked resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonIconAndCaptionResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.Execute, like the other constant resolvers, rather than
        ' the Nothing passed by the type-level resolvers.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonIconAndCaption"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject type id restricts this constant to style values.
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobuttonstyle.msobuttoniconandcaption"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoButtonStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only an accessor whose Has0Params is True.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoCalloutAngle45 also yields 3, under OfficeMsoCalloutAngleTypeType instead, so the
            ' two are kept apart by subject type, not value.
            Dim _result = IntegerType.Result(3)  'msoButtonIconAndCaption

            ' The accessor ends holding this result with resolved True, the same object returned.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
