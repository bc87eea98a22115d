' Adds a method-style script member, "ChangeCase", to Office TextRange2 values, exported through
' MEF as an IElementResolver. InitializeMetadata registers one action together with one declared
' parameter. When the preceding result has the TextRange2 type id, Execute parses the supplied
' argument, calls ChangeCase on the range and returns an empty result. Because of that, the call
' is used for its effect on the range rather than for a value to chain from.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ChangeCaseResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textrange2_changecase(ResolverActionAttributes.None)
        ' The single declared parameter is named "Type" and typed as OfficeMsoTextChangeCaseType.
        ' Execute reads the argument from accessor.param1.
        Dim param1 As New ElementResolverParameter("Type", OfficeMsoTextChangeCaseType.Id, False)
        action1.Add(param1)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ChangeCase"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType is declared because the action produces no value. The same id is passed to
            ' the action's base constructor.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.changecase"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "changecase"
        End Get
    End Property

    Public Class action_textrange2_changecase
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", _
                        attributes, _
                        OfficeTextRange2Type.Id, _
                        EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a TextRange2 previous result is accepted; any other TypeId yields False.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor.prev.result.Obj
                ' The parsed value goes straight into ChangeCase with no check in this code, so
                ' whatever ParseAccessorParam produces is what the range receives.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                .ChangeCase(p1)
                ' The result is EmptyType whatever happens. There is no isSettingValue branch, so
                ' assignment syntax leads to the same method call.
                accessor.result = EmptyType.Result()
                accessor.resolved = True
            End With

            Return accessor.result
        End Function

    End Class

End Class
