' Provides msoAnimationGestureDown, a constant under OfficeMsoAnimationTypeType that resolves to
' the integer 113 when read with no arguments. InitializeMetadata builds one Constant action and
' adds it to _actions. That action's CanHandle checks Has0Params, and its Execute writes
' IntegerType.Result(113) to the accessor, sets resolved and returns the stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class msoAnimationGestureDownResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attribute is Constant, matching the ImageKeys value "constant" below.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)

        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationGestureDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This subject type is shared with the other msoAnimation* resolvers.
            Return OfficeMsoAnimationTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoanimationtype.msoanimationgesturedown"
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
            ' Any non-empty parameter list yields False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 113, one below msoAnimationGestureLeft at 114.
            Dim result As Result = IntegerType.Result(113)
            accessor.result = result
            ' The accessor is marked resolved only after its result is stored, so on success the
            ' two fields are set together.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
