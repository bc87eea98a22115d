' Exports a resolver that turns a parameterless access on an OfficeType.Id subject into a Result
' typed OfficeMsoBalloonErrorTypeType.Id. InitializeMetadata registers one action_noparam. Its
' CanHandle admits the access only when accessor.Has0Params is True. Its Execute writes the Result
' into the accessor and marks it resolved. The result type id is the subject type of the
' msoBalloonError constant resolvers in this document, so this element sits between an Office
' value and those integer constants.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class MsoBalloonErrorTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None, whereas the constant resolvers use Readonly.
        Dim action0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoBalloonErrorType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoBalloonErrorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoballoonerrortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoballoonerrortype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here must match SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBalloonErrorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim res As New Result
            ' Only TypeId is set on this Result; no value is attached.
            res.TypeId = OfficeMsoBalloonErrorTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
