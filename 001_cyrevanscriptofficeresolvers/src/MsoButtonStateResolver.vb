' Gives the script name MsoButtonState a value when it is used on a subject of OfficeType. The
' value is a bare Result tagged with OfficeMsoButtonStateType.Id. That type id is the subject type
' declared by the msoButtonUp, msoButtonDown and msoButtonMixed resolvers, so those constants
' apply to what this resolver returns. InitializeMetadata puts one parameterless action into
' _actions. That action's CanHandle decides whether its Execute applies.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class MsoButtonStateResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Passing Nothing for the attributes differs from the constant resolvers, which pass
        ' ResolverActionAttributes.Execute.
        Dim act0 As New action_noparam(Nothing)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoButtonState"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoButtonStateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msobuttonstate"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The member resolvers prefix their ids with this string, for example
            ' office.msobuttonstate.msobuttonup; TypeId returns it too.
            Return "office.msobuttonstate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoButtonStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the accessor has no parameters, so a use with arguments is refused by
            ' this action.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result carries no value, only its type id, which is what lets the state
            ' constants match it as their subject.
            Dim _result = New common.Result
            _result.TypeId = OfficeMsoButtonStateType.Id

            ' The result is written onto the accessor and marked resolved before being returned,
            ' so both paths see the same object.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
