' Gives msoCalloutAngle45 the integer value 3 on a subject of OfficeMsoCalloutAngleTypeType. Its
' siblings msoCalloutAngle30 and msoCalloutAngle60 yield 2 and 4, so the three angle constants
' shown take consecutive values. InitializeMetadata adds a single parameterless action. Its
' CanHandle admits only access without arguments, and its Execute records the integer result on
' the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoCalloutAngle45Resolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Created with ResolverActionAttributes.Execute, the same as every other constant resolver
        ' shown.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCalloutAngle45"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type id as the 30 and 60 angle resolvers.
            Return OfficeMsoCalloutAngleTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msocalloutangletype.msocalloutangle45"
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
            ' Has0Params is returned as is: True with no parameters, False otherwise.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoButtonIconAndCaption also yields 3, so the subject type id is what keeps the two
            ' distinct.
            Dim _result = IntegerType.Result(3)  ' msoCalloutAngle45

            ' The accessor keeps this result and resolved True, the same object returned to the
            ' caller.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
