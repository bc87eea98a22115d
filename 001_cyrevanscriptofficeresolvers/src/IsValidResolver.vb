' Exposes the IsValid property of a signature-info value as a Boolean script result. The nested
' action accepts only a step whose previous result carries the signature-info type id. It reads
' IsValid from the wrapped object, wraps it through BooleanType.Result, writes it to the accessor
' and marks the accessor resolved. InitializeMetadata registers this one action in the inherited
' _actions list.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IsValidResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureinfo_isvalid
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureinfo", attributes, OfficeSignatureInfoType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Type id equality decides the match. This requires accessor.prev and its result to be
            ' set before this check runs.
            If (accessor.prev.result.TypeId = OfficeSignatureInfoType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim prop = obj.IsValid
            accessor.result = BooleanType.Result(prop)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing as its attributes and added once.
        Dim action As New action_signatureinfo_isvalid(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsValid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureInfoType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this same string, so the shared and instance lookups agree.
            Return "office.isvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return IsValidResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isvalid"
        End Get
    End Property
End Class
