' Provides the script constant msoBalloonButtonYesToAll, which evaluates to the integer -15 when
' used without arguments on a balloon-button-type subject. The metadata properties describe how
' the name is looked up. The nested action, added during InitializeMetadata, answers the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonButtonYesToAllResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonButtonYesToAll"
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
            ' The id is the parent type resolver's dotted id followed by the lowercased constant
            ' name, and TypeId returns this same shared value so instance and static lookups
            ' agree.
            Return "office.msoballoonbuttontype.msoballoonbuttonyestoall"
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
            MyBase.New("noparam", attributes, OfficeMsoBalloonButtonTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any use that passes arguments is rejected here, so Execute runs only for the bare
            ' name.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            _result = IntegerType.Result(-15)

            ' The result is stored on the accessor and then read back as the return value, so the
            ' caller sees the same object either way.
            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
