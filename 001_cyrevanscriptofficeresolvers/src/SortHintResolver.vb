' Exposes the SortHint value of a Signature object to scripts as an integer result. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts only a preceding Signature result. Its Execute reads the property
' from that result's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SortHintResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_signature_sorthint = New action_signature_sorthint(Nothing)
        _actions.Add(action_signature_sorthint)

    End Sub

    Public Class action_signature_sorthint
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The type id of the previous element's result decides the match, and only the
            ' Signature type gives True.
            Select Case accessor.prev.result.TypeId
                Case OfficeSignatureType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no branch on accessor.isSettingValue. It reads SortHint every time and
            ' wraps the value with IntegerType.Result.
            Dim obj = accessor.prev.result.Obj
            Dim result As Object = obj.SortHint
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SortHint"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type id is Signature, the same type that CanHandle tests.
            Return OfficeSignatureType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.sorthint"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sorthint"
        End Get
    End Property
End Class
