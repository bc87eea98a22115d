' Lets a script call Unsuspend on a sync object. The MEF-exported resolver registers a single
' action, and that action's CanHandle accepts only a previous result of OfficeSyncType. Its
' Execute invokes Unsuspend on the wrapped object and yields an empty result, so the step is run
' purely for its side effect and leaves nothing to chain from.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UnsuspendResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_sync_unsuspend(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Unsuspend"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' EmptyType declares that this member produces no value, which matches the
            ' EmptyType.Result() returned by Execute.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The shared id "office.unsuspend" is also what TypeId reports for an instance.
            Return "office.unsuspend"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UnsuspendResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "unsuspend"
        End Get
    End Property

    Public Class action_sync_unsuspend
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only a sync object is accepted. Scope, context and the resolver argument are
            ' ignored.
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevObj As Object = accessor.prev.result.Obj
            ' This is a late-bound call on an Object. If it throws, the exception leaves Execute
            ' before resolved is set.
            prevObj.Unsuspend()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
