' Resolves msoStrikeMixed on an OfficeMsoTextStrikeType value to the integer -2. One
' Constant-flagged action is registered. CanHandle lets through only the bare name with no
' parameters, and Execute writes an IntegerType result onto the accessor, flags it resolved and
' returns it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' MEF export as an IElementResolver, so no manual registration is needed.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoStrikeMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' Constant flag, as on the other strike values.
        Dim action_action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoStrikeMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ties this name to the type that MsoTextStrikeResolver yields.
            Return OfficeMsoTextStrikeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased name appended to the strike type id.
            Return "office.msotextstrike.msostrikemixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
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

            ' The value is negative and is passed to IntegerType.Result unchanged.
            ' msoTabAlignMixed returns the same -2 under its own subject.
            Dim result As common.Result = IntegerType.Result(-2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
