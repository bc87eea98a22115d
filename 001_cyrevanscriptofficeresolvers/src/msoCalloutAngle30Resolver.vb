' Resolves msoCalloutAngle30 to the integer 2 when used on a subject of
' OfficeMsoCalloutAngleTypeType, rather than one of the button types. InitializeMetadata registers
' one parameterless action. Its CanHandle accepts only an accessor without parameters, and its
' Execute puts an integer Result on the accessor and marks it resolved. The 45 and 60 resolvers
' follow the same path with 3 and 4.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCalloutAngle30Resolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.Execute is passed, as in the button constant resolvers.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCalloutAngle30"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Subject type is the callout angle type, so this constant does not apply to button
            ' style or state values.
            Return OfficeMsoCalloutAngleTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix office.msocalloutangletype groups the three angle constants.
            Return "office.msocalloutangletype.msocalloutangle30"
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
            MyBase.New("noparam", attributes, OfficeMsoCalloutAngleTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoButtonCaption and msoButtonMixed also yield 2; only the subject type id separates
            ' them.
            Dim _result = IntegerType.Result(2)  ' msoCalloutAngle30

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
