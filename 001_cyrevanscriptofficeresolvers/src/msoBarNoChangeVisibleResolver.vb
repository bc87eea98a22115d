' Defines msoBarNoChangeVisible as a constant reached from an OfficeMsoBarProtectionType subject.
' The resolver advertises IntegerType as its result and registers one action that answers only
' argument-free access. That action wraps 8 with IntegerType.Result, puts it on accessor.result,
' sets resolved and returns the stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarNoChangeVisibleResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarNoChangeVisible"
        End Get
    End Property

    ''' <summary>
    ''' This IntegerType id must match the result id handed to the action constructor below; nothing
    ''' ties the two together except keeping them equal by hand.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBarProtectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobarprotection.msobarnochangevisible"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_noparam = New action_noparam(128)
        _actions.Add(act)
    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBarProtectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            ' With one or more arguments Has0Params is False, so this action declines a call that
            ' has arguments.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' 8 is a single bit, so combining it with another protection constant such as 2 gives
            ' 10 whether by Or or by sum, with no carry between them.
            Dim res As Result = IntegerType.Result(8)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
