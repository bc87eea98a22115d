' Resolves msoDoubleStrike, looked up on a value of OfficeMsoTextStrikeType, to the integer 2. Its
' one action is registered with the Constant flag. CanHandle accepts only the bare name, and
' Execute stores an IntegerType result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF export; a composition container exposes this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoDoubleStrikeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Flagged Constant, since Execute yields the same 2 whatever the scope or context.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDoubleStrike"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type that MsoTextStrikeResolver produces, which places this name
            ' under it.
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextstrike.msodoublestrike"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the image key constant with the other value resolvers instead of using a
            ' per-name key.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoTextStrikeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Wraps the literal 2. Unlike the type resolvers, this returns a real value, not just
            ' a type id.
            Dim result As common.Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
