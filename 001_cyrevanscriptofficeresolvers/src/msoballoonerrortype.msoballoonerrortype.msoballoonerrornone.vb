' Defines msoBalloonErrorNone as a balloon-error-type constant whose value is the integer 0. The
' outer resolver publishes its name and type ids for lookup. Its nested action evaluates the bare
' name by writing that fixed result into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBalloonErrorNoneResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Exactly one Constant action is registered, so this resolver offers no form with parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoBalloonErrorNone"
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
            ' The id follows the shared pattern of error-type prefix plus lowercased name, and
            ' TypeId returns the same string.
            Return "office.msoballoonerrortype.msoballoonerrornone"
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
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _result As Result

            ' Zero is produced the same way as the other constants, through IntegerType.Result.
            _result = IntegerType.Result(0)

            accessor.result = _result
            ' Setting resolved to true records that the accessor now holds its result.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
