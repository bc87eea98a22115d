' Resolves the name MsoTextUnderlineType on an OfficeType subject to a result typed as
' OfficeMsoTextUnderlineTypeType. That is the subject type that msoNoUnderline and
' msoUnderlineDashHeavyLine are looked up on. Setup registers one parameterless action. The engine
' checks CanHandle, and then Execute records a type-only result on the accessor and flags it
' resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Exported through MEF so a container picks it up as an IElementResolver without manual
''' registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoTextUnderlineTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoTextUnderlineType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This is the parent segment of the underline constant ids, for example
            ' office.msotextunderlinetype.msonounderline.
            Return "office.msotextunderlinetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msotextunderlinetype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextUnderlineTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a zero-parameter access is accepted; any parameters make this action return
            ' False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim accessvar As New common.Result()
            accessvar.TypeId = OfficeMsoTextUnderlineTypeType.Id
            ' The accessor keeps the result, and Execute also returns the same object, so callers
            ' can read it either way.
            accessor.result = accessvar
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
