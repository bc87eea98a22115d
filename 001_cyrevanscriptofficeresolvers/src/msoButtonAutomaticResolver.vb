' Supplies the msoButtonAutomatic constant, which evaluates to the integer 0 on a subject with
' type id OfficeMsoButtonStyleType.Id. That is the result type MsoButtonStyleResolver reports.
' InitializeMetadata registers one parameterless action. Its CanHandle admits only access without
' arguments, and its Execute stores the integer result on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoButtonAutomaticResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Built with ResolverActionAttributes.Execute, where the type-level MsoButtonStyle and
        ' MsoButtonState resolvers pass Nothing.
        Dim act0 As New action_noparam(ResolverActionAttributes.Execute)
        _actions.Add(act0)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoButtonAutomatic"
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
            ' Nested under office.msobuttonstyle, the Id of MsoButtonStyleResolver.
            Return "office.msobuttonstyle.msobuttonautomatic"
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
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoButtonUp also yields 0, but under OfficeMsoButtonStateType, so only the subject
            ' type id tells the two constants apart.
            Dim _result = IntegerType.Result(0)  'msoButtonAutomatic

            ' Setting resolved after storing the result keeps the accessor's flag and value
            ' consistent with what Execute returns.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
