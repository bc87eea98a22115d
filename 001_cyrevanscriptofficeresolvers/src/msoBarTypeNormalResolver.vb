' Defines msoBarTypeNormal, an integer constant reached from an OfficeMsoBarTypeType subject. One
' action, registered in InitializeMetadata with attributes 128 and restricted to zero parameters,
' returns IntegerType.Result(0) after assigning it to accessor.result and setting resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarTypeNormalResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarTypeNormal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the result type of the MsoBarType resolver, so this constant hangs
            ' off that group rather than off OfficeType directly.
            Return OfficeMsoBarTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobartype.msobartypenormal"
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
            MyBase.New("noparam", attributes, OfficeMsoBarTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            ' True exactly when the access carries no parameters; otherwise the action declines.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Execute performs no parameter check itself; only CanHandle enforces the zero-argument
        ''' rule.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' 0 is the lowest bar-type value. msoBarNoProtection and msoBarRowFirst also return 0,
            ' so only the subject type distinguishes them.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
