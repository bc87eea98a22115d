' Defines msoBarNoCustomize, an integer constant whose subject id is OfficeMsoBarProtectionType.
' The resolver's one action accepts only parameterless access and answers with
' IntegerType.Result(1), stored on the accessor with resolved set to True, so reading the constant
' always yields 1.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under IElementResolver lets MEF composition discover this resolver through the same
''' contract as every other resolver in these files.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoBarNoCustomizeResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarNoCustomize"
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
            Return "office.msobarprotection.msobarnocustomize"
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
        ' InitializeMetadata fills the inherited _actions list with this one action, which answers
        ' only parameterless access; 128 is the attribute value all constant resolvers share.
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
            ' 1 is the lowest bit. msoBarTypeMenuBar returns the same value under a different
            ' subject, so the subject type, not the number, tells the two apart.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
