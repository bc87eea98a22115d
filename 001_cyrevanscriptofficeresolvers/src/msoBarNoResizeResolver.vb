' Defines msoBarNoResize, an integer constant whose subject is the OfficeMsoBarProtectionType id.
' One action, registered in InitializeMetadata and limited to parameterless access, returns
' IntegerType.Result(2) after placing it on the accessor and marking the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarNoResizeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Name is the plain name; the Id below adds the group prefix and lowercases it.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarNoResize"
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
            Return "office.msobarprotection.msobarnoresize"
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
        ' 128 gives the action the same ResolverActionAttributes value as all constant resolvers;
        ' the group resolvers use 0.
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

        ''' <summary>
        ''' Execute does no parameter check of its own; the zero-argument rule is enforced only in
        ''' CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' msoBarTypePopup returns the same 2 under a different subject, and within the
            ' protection group 2 Or 1 gives 3.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
