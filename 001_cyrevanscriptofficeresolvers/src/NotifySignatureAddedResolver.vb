' Exposes a NotifySignatureAdded script call on signature provider objects. The single action
' declares three parameters in a fixed order: ParentWindow, psigsetup and psiginfo. Execute reads
' them positionally from param1, param2 and param3 and parses each with
' ScriptUtils.ParseAccessorParam. It passes them to the late-bound method and reports an
' empty-type result, since no value comes back to scripts.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class NotifySignatureAddedResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_signatureprovider_notifysignatureadded As New action_signatureprovider_notifysignatureadded(ResolverActionAttributes.None)
        ' The order of these Add calls matches the positions Execute reads: ParentWindow from
        ' param1, psigsetup from param2, psiginfo from param3.
        Dim a_signatureprovider_notifysignatureadded_param_parentwindow As New ElementResolverParameter("ParentWindow", ObjectType.Id, False)
        a_signatureprovider_notifysignatureadded.Add(a_signatureprovider_notifysignatureadded_param_parentwindow)
        ' psigsetup and psiginfo carry the signature setup and signature info type ids, while
        ' ParentWindow uses the generic object id.
        Dim a_signatureprovider_notifysignatureadded_param_psigsetup As New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
        a_signatureprovider_notifysignatureadded.Add(a_signatureprovider_notifysignatureadded_param_psigsetup)
        Dim a_signatureprovider_notifysignatureadded_param_psiginfo As New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False)
        a_signatureprovider_notifysignatureadded.Add(a_signatureprovider_notifysignatureadded_param_psiginfo)
        _actions.Add(a_signatureprovider_notifysignatureadded)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NotifySignatureAdded"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType is the result type for this call, so scripts get no data back from it.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.notifysignatureadded"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "notifysignatureadded"
        End Get
    End Property

    Public Class action_signatureprovider_notifysignatureadded : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim ParentWindow = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Each argument is parsed on its own; swapping these param reads would pass setup and
            ' info to the method in the wrong positions.
            Dim psigsetup = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim psiginfo = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Late-bound call whose return value, if any, is discarded; exceptions from the object
            ' propagate out of Execute.
            obj.NotifySignatureAdded(ParentWindow, psigsetup, psiginfo)
            ' EmptyType.Result() takes no argument, matching the empty result type given to the
            ' base constructor.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
