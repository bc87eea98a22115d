' Resolves msoBalloonErrorBadCharacter on the balloon-error-type subject to the integer 8. The
' metadata properties let the name be looked up. The single nested action evaluates it when no
' arguments are given.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF's Export attribute places the class under the IElementResolver contract so it can be
''' composed without being named elsewhere.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorBadCharacterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorBadCharacter"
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
            ' The dotted id is the error-type prefix followed by the lowercased name, the pattern
            ' that each error constant here follows.
            Return "office.msoballoonerrortype.msoballoonerrorbadcharacter"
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

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Calls that carry any arguments fail this check, so Execute is never reached for them
            ' through this action.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' For example, the bare name yields an integer result of 8.
            _result = IntegerType.Result(8)

            accessor.result = _result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
