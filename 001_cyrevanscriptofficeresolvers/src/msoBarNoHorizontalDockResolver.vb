' Defines msoBarNoHorizontalDock, an integer constant read from an OfficeMsoBarProtectionType
' subject. Its sole action needs zero parameters and, when run, wraps 64 in an IntegerType result,
' records it on the accessor, marks the access resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarNoHorizontalDockResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarNoHorizontalDock"
        End Get
    End Property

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
            ' Built as the protection group's id plus the lowercased constant name, so renaming
            ' Name calls for the matching change here.
            Return "office.msobarprotection.msobarnohorizontaldock"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' All constant resolvers share the image key "constant", whereas the group resolvers
            ' each use their own.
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
            ' Takes the protection type id as subject and IntegerType as result, mirroring
            ' SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, OfficeMsoBarProtectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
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
            ' 64 is the largest of the protection values; Or-ing it with 32 gives 96, and either
            ' bit can be recovered with And, e.g. 96 And 64 gives 64.
            Dim res As Result = IntegerType.Result(64)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
