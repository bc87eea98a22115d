' Defines msoAnimationDisappear on OfficeMsoAnimationTypeType subjects, resolving a no-argument
' reference to the integer 31. InitializeMetadata adds one Constant action. When its CanHandle
' sees Has0Params, Execute saves IntegerType.Result(31) as accessor.result, marks the accessor
' resolved and returns the saved value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationDisappearResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationDisappear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is the same subject type as msoAnimationAppear, which yields 32.
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoanimationtype.msoanimationdisappear"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" names the only form this action serves, matching the Has0Params test in
            ' CanHandle.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' No other condition is checked, so matching depends entirely on the argument count.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 31 on every call; msoAnimationAppear holds the neighbouring value, 32.
            Dim result As Result = IntegerType.Result(31)
            accessor.result = result
            ' resolved is set on the same accessor whose result was just assigned, before the
            ' return.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
