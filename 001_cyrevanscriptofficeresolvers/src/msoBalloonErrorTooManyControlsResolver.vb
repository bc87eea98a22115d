' Exports a read-only constant resolver: with an OfficeMsoBalloonErrorTypeType.Id subject and no
' parameters, it resolves to the integer 11. InitializeMetadata registers one action_noparam
' carrying the Readonly attribute. That action's CanHandle accepts only when accessor.Has0Params,
' and its Execute puts the Result on the accessor, marks it resolved and returns it. The subject
' type comes from MsoBalloonErrorTypeResolver, whose result feeds this and the other balloon error
' constants.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class msoBalloonErrorTooManyControlsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only registered action, so an access with parameters finds nothing to handle
        ' it here.
        Dim action0 As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorTooManyControls"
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
            ' The dotted Id nests this constant under office.msoballoonerrortype.
            Return "office.msoballoonerrortype.msoballoonerrortoomanycontrols"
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
            MyBase.New("noparam", attributes, OfficeMsoBalloonErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Under the error type subject, msoBalloonErrorTooBig gives 2,
            ' msoBalloonErrorOutOfMemory gives 3 and this resolver gives 11.
            Dim res As Result = IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            ' Returns the same Result that was just stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
