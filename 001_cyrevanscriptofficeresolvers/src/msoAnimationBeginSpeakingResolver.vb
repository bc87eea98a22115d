' Resolves msoAnimationBeginSpeaking to the integer 4 when it is read without arguments from an
' OfficeMsoAnimationTypeType subject. InitializeMetadata registers the nested Constant action. Its
' CanHandle returns Has0Params, and its Execute places IntegerType.Result(4) on the accessor, sets
' resolved and returns the accessor's stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAnimationBeginSpeakingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The msoAlign* and msoAnimation* resolvers all pass Constant; only MsoAlignCmdResolver
        ' passes None.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAnimationBeginSpeaking"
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
            ' TypeId returns this shared Id, so the static and instance views of the type id
            ' agree.
            Return "office.msoanimationtype.msoanimationbeginspeaking"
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
            ' The subject and result ids given to the base match SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, OfficeMsoAnimationTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 4, which msoAlignMiddles also yields, so the integer alone does not tell the
            ' two apart.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
