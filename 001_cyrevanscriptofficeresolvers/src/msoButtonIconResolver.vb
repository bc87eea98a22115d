' Gives the style constant msoButtonIcon the integer value 1 when read from a subject of
' OfficeMsoButtonStyleType. That type is what MsoButtonStyleResolver produces. One parameterless
' action is registered in InitializeMetadata. Its CanHandle takes only argument-free access, and
' its Execute wraps 1 in an integer Result that it records on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonIconResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.Execute is passed here, unlike the Nothing used by the
        ' MsoButtonStyle and MsoButtonState resolvers.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonIcon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoButtonStyleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            ' Child of office.msobuttonstyle, the Id of MsoButtonStyleResolver.
            Return "office.msobuttonstyle.msobuttonicon"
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
            ' True only for an accessor with no parameters.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 1 is unique among the constants shown, so only this resolver yields it.
            Dim _result = IntegerType.Result(1)  'msoButtonIcon

            ' Storing the result and setting resolved precede the return of that same object.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
