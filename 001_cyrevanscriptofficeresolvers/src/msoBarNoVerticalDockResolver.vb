' Defines msoBarNoVerticalDock, an integer constant under the OfficeMsoBarProtectionType subject.
' The resolver declares IntegerType as its result and adds one zero-parameter action. Its Execute
' wraps 32 in a Result, stores it on the accessor, sets resolved and hands the stored result back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarNoVerticalDockResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarNoVerticalDock"
        End Get
    End Property

    ''' <summary>
    ''' This result id and the one given to the action constructor are kept equal by hand, since
    ''' nothing in the code links them.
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
            Return "office.msobarprotection.msobarnoverticaldock"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the "constant" key with every other constant resolver, while the group
            ' resolvers use keys of their own.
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
            ' An argument of any kind makes this False.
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
            ' 32 is one bit below 64, so msoBarNoVerticalDock Or msoBarNoHorizontalDock gives 96,
            ' and 96 And 32 recovers 32.
            Dim res As Result = IntegerType.Result(32)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
