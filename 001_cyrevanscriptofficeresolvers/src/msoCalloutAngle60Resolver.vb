' Produces the integer 4 for msoCalloutAngle60 on a subject typed OfficeMsoCalloutAngleTypeType.
' The value comes right after 3 for msoCalloutAngle45 and 2 for msoCalloutAngle30.
' InitializeMetadata registers one parameterless action. CanHandle accepts that action only for an
' accessor without parameters, and Execute wraps 4 in an integer Result stored on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCalloutAngle60Resolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.Execute, consistent with the other constant resolvers.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCalloutAngle60"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoCalloutAngleTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Sits under office.msocalloutangletype with the other angle constants.
            Return "office.msocalloutangletype.msocalloutangle60"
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
            ' Any argument makes Has0Params False, and so this action declines.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 4 appears among the constants shown only here, so this value belongs to
            ' msoCalloutAngle60 alone.
            Dim _result = IntegerType.Result(4)  ' msoCalloutAngle60

            ' The result is stored and resolved set before returning that same object.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
