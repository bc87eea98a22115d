' Maps the bare name msoBalloonButtonSearch, applied to a balloon-button-type subject, onto the
' integer -10. Static metadata on the outer class identifies the element. One nested action,
' registered at metadata setup, evaluates it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonSearchResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' InitializeMetadata fills the inherited _actions collection, and because only this Constant
    ''' action is added, no parameterised form exists.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonSearch"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonButtonTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonbuttontype.msoballoonbuttonsearch"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, its attributes, the subject type id
            ' and then the result type id, matching the resolver's own SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            _result = IntegerType.Result(-10)

            ' Filling the accessor and setting resolved to true together record the outcome, and
            ' returning accessor.result hands back the same value.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
