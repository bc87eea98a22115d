' Registers msoAnimationCheckingSomething, an OfficeMsoAnimationTypeType constant that evaluates
' to the integer 103 when referenced without arguments. InitializeMetadata stores its single
' Constant action in _actions. That action accepts only Has0Params accessors; its Execute assigns
' IntegerType.Result(103) to accessor.result, marks it resolved and returns the assigned result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationCheckingSomethingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationCheckingSomething"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is always an integer, declared both here and in the action's constructor.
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
            Return "office.msoanimationtype.msoanimationcheckingsomething"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The constant resolvers share this key, while MsoAlignCmdResolver uses msoaligncmd.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For example, zero parameters returns True and two parameters returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 103, a fixed literal; no lookup or calculation is involved.
            Dim result As Result = IntegerType.Result(103)
            accessor.result = result
            ' After this line, accessor.resolved is True and accessor.result holds the 103 Result
            ' that is then returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
