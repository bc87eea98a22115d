' Resolves the ErrorType member on a sync subject for the script engine. MEF finds the class
' through its IElementResolver export, and InitializeMetadata registers its single action. At run
' time that action checks the type of the previous step's result. It then reads ErrorType from the
' wrapped object and wraps the value as an error-type result. The accessor holds both the input,
' in prev.result, and the output, in result and resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ErrorTypeResolver
    Inherits AbstractOfficeResolver

    Public Class action_sync_errortype
        Inherits ElementResolverAction

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The type id must match the sync id exactly; any other previous result makes this
            ' action decline.
            If accessor.prev.result.TypeId = OfficeSyncType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object

            obj = accessor.prev.result.Obj
            ' obj is typed Object, so ErrorType is found by late binding at run time; a subject
            ' lacking that member fails here rather than at compile time.
            Dim ErrorType = obj.ErrorType
            accessor.result = OfficeMsoSyncErrorTypeType.Result(ErrorType)
            ' Setting resolved marks this step done; the returned value is the same object stored
            ' in accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("sync", attributes, OfficeSyncType.Id, OfficeMsoSyncErrorTypeType.Id)
        End Sub
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_sync_errortype
        ' 0 is passed as the attributes value, and the constructor's subject and result ids are
        ' the same ones SubjectTypeIds and ResultTypeIds report.
        action = New action_sync_errortype(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSyncErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.errortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return _imageKeys
        End Get
    End Property
    Private Const _imageKeys As String = "errortype"

End Class
