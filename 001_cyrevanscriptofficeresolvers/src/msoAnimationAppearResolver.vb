' Defines the msoAnimationAppear constant for subjects of OfficeMsoAnimationTypeType, resolving a
' parameterless reference to the integer 32. InitializeMetadata places one Constant action in
' _actions. When Has0Params holds, Execute sets accessor.result to IntegerType.Result(32), marks
' the accessor resolved and returns that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationAppearResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationAppear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Each msoAnimation* resolver here uses this subject type, and their ids all begin
            ' with office.msoanimationtype.
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoanimationtype.msoanimationappear"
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
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A reference with arguments, e.g. one parameter, is rejected because only Has0Params
            ' is accepted.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 32, one above msoAnimationDisappear at 31.
            Dim result As Result = IntegerType.Result(32)
            accessor.result = result
            ' Storing the result and the resolved flag on the accessor lets the accessor itself
            ' carry the outcome, not just the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
