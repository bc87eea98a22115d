' Turns the name MsoScaleFrom, used without arguments on an Office subject, into a result tagged
' only with the OfficeMsoScaleFromType id. The class is exported to MEF as an IElementResolver.
' InitializeMetadata registers one action, whose CanHandle gates Execute. msoScaleFromTopLeft,
' msoScaleFromMiddle and msoScaleFromBottomRight take this type as their subject, so a script
' names this type first and then one of those constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoScaleFromResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoScaleFrom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoScaleFromType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This is the prefix of the member ids, such as
            ' office.msoscalefrom.msoscalefrommiddle.
            Return "office.msoscalefrom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoscalefrom"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids match the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoScaleFromType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new result is built on every call, so nothing is shared between uses.
            Dim result As New cyrevan.script.common.Result
            result.TypeId = OfficeMsoScaleFromType.Id
            accessor.result = result
            ' The resolved flag is set together with the result, before it is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
