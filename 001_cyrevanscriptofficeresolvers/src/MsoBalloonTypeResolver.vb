' Exports a resolver that maps a parameterless access on an OfficeType.Id subject to a Result
' whose type id is OfficeMsoBalloonTypeType.Id. Its single action is registered in
' InitializeMetadata. CanHandle checks accessor.Has0Params. Execute stores the Result on the
' accessor before flagging it resolved. The msoBalloonTypeBullets, Buttons and Numbers resolvers
' take this result type as their subject, so member access continues from here to their integers.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class MsoBalloonTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The one action uses the None attribute; the constants beneath this type are registered
        ' as Readonly.
        Dim action0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoBalloonType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoBalloonTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This dotted Id is the prefix that the constant Ids extend, as in
            ' office.msoballoontype.msoballoontypebullets.
            Return "office.msoballoontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoballoontype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base call receives the subject id first and the result id second, in the same
            ' order as SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBalloonTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The If/Else returns exactly Has0Params, so an access that carries parameters is
            ' declined.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim res As New Result
            ' Tags the result with the same id that ResultTypeIds reports.
            res.TypeId = OfficeMsoBalloonTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
