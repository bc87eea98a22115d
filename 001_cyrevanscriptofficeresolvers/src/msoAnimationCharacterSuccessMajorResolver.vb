' Supplies msoAnimationCharacterSuccessMajor as a constant of OfficeMsoAnimationTypeType that
' resolves to the integer 6 when used with no arguments. Its only action is added in
' InitializeMetadata, and CanHandle passes just parameterless accessors. Execute writes the
' integer Result to accessor.result, sets accessor.resolved and returns that result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationCharacterSuccessMajorResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationCharacterSuccessMajor"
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
            ' This is the lowercased Name under the office.msoanimationtype prefix, e.g.
            ' msoAnimationCharacterSuccessMajor becomes msoanimationcharactersuccessmajor.
            Return "office.msoanimationtype.msoanimationcharactersuccessmajor"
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

    ''' <summary>
    ''' There is one nested action per resolver class; inside InitializeMetadata the name
    ''' action_noparam refers to this class's own copy.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor with any parameter gets False, and no second action is registered to
            ' accept it.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 6 on every call, independent of scope and context.
            Dim result As Result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
