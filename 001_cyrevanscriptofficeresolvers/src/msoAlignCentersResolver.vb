' Resolves the name msoAlignCenters on an OfficeMsoAlignCmdType subject to the integer 1.
' InitializeMetadata registers a single action with the Constant attribute, and its CanHandle
' returns true only for parameterless access. Execute then puts the integer Result on the
' accessor, flags it resolved and hands back accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAlignCentersResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAlignCenters"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoAlignCmdType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoaligncmd.msoaligncenters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The constant resolvers share the image key constant, while MsoAlignCmdResolver uses
            ' msoaligncmd.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAlignCmdType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params decides the match on its own; resolver, scope and context play no part.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Among the msoAlign* constants, only this one yields 1.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            ' Because resolved is set on the accessor itself, the outcome can be read from the
            ' accessor as well as from the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
