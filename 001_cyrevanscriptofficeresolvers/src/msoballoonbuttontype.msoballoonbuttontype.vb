' Makes the name MsoBalloonButtonType available on the Office subject, where it evaluates to a
' value typed as the balloon-button type rather than to a number. That result type is the subject
' type of the balloon-button constant resolvers. Its one nested action is registered without the
' Constant flag.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoBalloonButtonTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This resolver uses None, unlike the constant resolvers, which pass Constant.
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoBalloonButtonType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A dedicated image key sets this type entry apart from the constants, which report
            ' "constant".
            Return "msoballoonbuttontype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBalloonButtonTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is created empty and given only a TypeId, so it carries the type itself
            ' and no value.
            Dim _result As New Result

            _result.TypeId = OfficeMsoBalloonButtonTypeType.Id

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class
