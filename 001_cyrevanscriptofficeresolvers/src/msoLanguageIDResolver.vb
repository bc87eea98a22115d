' Resolves the zero-argument member MsoLanguageID on an OfficeType subject into a result typed
' OfficeMsoLanguageIDType. Every msoLanguageID constant resolver here declares that type as its
' subject, so this result is what they act on next. The outer class supplies metadata and
' registers one action that accepts only argument-less calls and builds the typed result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports cyrevan.script.office.types

''' <summary>
''' The MEF Export makes the class discoverable by any container that imports IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoLanguageIDResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Unlike the constant resolvers, which pass Isolated, this action is registered with
        ' ResolverActionAttributes.None.
        Dim resolveAction As action_noparam = New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(resolveAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoLanguageID"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoLanguageIDType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The constant resolvers' ids extend this prefix, for example
    ''' "office.msolanguageid.msolanguageidrussian".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msolanguageid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msolanguageid"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeType and result OfficeMsoLanguageIDType mirror the outer
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoLanguageIDType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' This code sets only the result's TypeId, not a value; that TypeId is what matches
            ' the subject type of the constant resolvers.
            accessor.result = New Result()
            accessor.result.TypeId = OfficeMsoLanguageIDType.Id
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class
