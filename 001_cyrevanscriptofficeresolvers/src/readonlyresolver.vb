' Exposes ReadOnly as a read-only boolean on two subject types, signature info and signature
' setup. Each subject type has its own nested action, whose CanHandle tests for exactly that type
' id. Both Execute methods read the native ReadOnly property and wrap it as a boolean.
' InitializeMetadata registers both actions, and SubjectTypeIds lists both type ids joined by a
' comma.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class ReadOnlyResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_signatureinfo_readonly
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name and subject type id differ between the two actions, while the boolean
            ' result type is shared.
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureInfoType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch, so even an assignment through this element only reads
        ''' the current value and leaves the native object unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeResult = nativeSubject.ReadOnly

            accessor.result = BooleanType.Result(nativeResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Class action_signaturesetup_readonly
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Each CanHandle matches one distinct type id, so any given previous result is accepted by
        ''' at most one of the two actions.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeResult = nativeSubject.ReadOnly

            ' The boolean result matches ResultTypeIds, which is common to both actions.
            accessor.result = BooleanType.Result(nativeResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' One variable is reused for both registrations; each New creates a separate instance
        ' before it is added.
        Dim action As ElementResolverAction

        action = New action_signatureinfo_readonly(0)
        _actions.Add(action)

        action = New action_signaturesetup_readonly(0)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ReadOnly"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The string is the signature-info id, a comma, then the signature-setup id, in the
            ' same order the actions are registered.
            Return OfficeSignatureInfoType.Id + "," + OfficeSignatureSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.readonly"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "readonly"
        End Get
    End Property
End Class
