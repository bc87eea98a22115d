' Resolves msoAnimationGestureLeft, read from an OfficeMsoAnimationTypeType subject with no
' arguments, to the integer 114. InitializeMetadata adds its single Constant action to _actions.
' The action's CanHandle accepts only parameterless accessors, and its Execute puts
' IntegerType.Result(114) on the accessor, marks it resolved and returns accessor.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationGestureLeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the only action this resolver defines.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationGestureLeft"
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
            ' The prefix office.msoanimationtype is shared with the other animation constant ids;
            ' the rest is the lowercased Name.
            Return "office.msoanimationtype.msoanimationgestureleft"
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
            ' For example, zero parameters gives True and any argument gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 114, between msoAnimationGestureDown at 113 and msoAnimationEmptyTrash at
            ' 116.
            Dim result As Result = IntegerType.Result(114)
            accessor.result = result
            ' The returned object is read back from accessor.result, the Result just assigned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
