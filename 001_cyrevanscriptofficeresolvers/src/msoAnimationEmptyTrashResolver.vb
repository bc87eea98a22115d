' Exports msoAnimationEmptyTrash, an OfficeMsoAnimationTypeType constant that resolves to the
' integer 116 when used without arguments. Its one Constant action is registered in
' InitializeMetadata. CanHandle returns the Has0Params answer, and Execute assigns the integer
' Result to the accessor, flags it resolved and returns accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationEmptyTrashResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationEmptyTrash"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the office.msoanimationtype.<lowercased name> pattern used by the other
            ' animation constants.
            Return "office.msoanimationtype.msoanimationemptytrash"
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
            ' The arguments go to the base in this order: action name, attributes, subject type
            ' id, result type id.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for zero parameters; e.g. one parameter gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 116, above msoAnimationGestureLeft at 114 and msoAnimationGestureDown at 113.
            Dim result As Result = IntegerType.Result(116)
            accessor.result = result
            ' With resolved set and the result stored, the accessor and the return value both hold
            ' the 116 Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
