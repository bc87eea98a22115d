' Gives the name msoBalloonErrorBadPictureRef, applied to a balloon-error-type subject, the
' integer value 4. The outer class reports the lookup metadata. Its nested action, added in
' InitializeMetadata, accepts only argument-free uses and writes the fixed result into the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorBadPictureRefResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registering exactly one action, flagged Constant, means the resolver has no parameterised
    ''' form.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorBadPictureRef"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoBalloonErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonerrortype.msoballoonerrorbadpictureref"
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
            ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds, so a
            ' change to one must be repeated in the other.
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            _result = IntegerType.Result(4)

            ' The accessor receives the result and is marked resolved before the same result is
            ' read back and returned, so the caller and the accessor agree.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
