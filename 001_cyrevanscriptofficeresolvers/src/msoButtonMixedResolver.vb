' Resolves msoButtonMixed, a button-state constant, to the integer 2 on a subject of
' OfficeMsoButtonStateType, the result type of MsoButtonStateResolver. InitializeMetadata
' registers one parameterless action. CanHandle admits it only when the accessor carries no
' parameters. Execute then builds the integer Result, stores it on the accessor and flags it
' resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonMixedResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type id as msoButtonUp and msoButtonDown, so all three apply to a
            ' button-state value.
            Return OfficeMsoButtonStateType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobuttonstate.msobuttonmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoButtonStateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params is returned unchanged; any argument makes this action decline.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoButtonCaption and msoCalloutAngle30 also yield 2; the subject type id is the only
            ' thing separating them.
            Dim _result = IntegerType.Result(2)  'msoButtonMixed

            ' The accessor and the return value end up holding the same Result object.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
