' Lets a script call ShowDetails on an Office signature object as a statement with no value. One
' action is registered for the signature type. Its CanHandle admits the element only when the
' preceding result has that type id. Its Execute makes the late-bound call and replaces the
' chain's result with an empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowDetailsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' No parameters are added to this action, and Execute passes none to the call.
        Dim action_signature_showdetails As New action_signature_showdetails(0)
        _actions.Add(action_signature_showdetails)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowDetails"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.showdetails"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowDetailsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showdetails"
        End Get
    End Property

    Public Class action_signature_showdetails
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only the signature type id matches; every other previous result returns False.
            Select Case accessor.prev.result.TypeId
                Case OfficeSignatureType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' This is a late-bound call: ShowDetails is resolved by name on the underlying object
            ' at run time.
            baseObj.ShowDetails()
            ' The signature object is not carried forward; the result becomes the empty type that
            ' ResultTypeIds declares.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
