' Exports a resolver for the constant msoAlignBottoms, reached from an OfficeMsoAlignCmdType
' subject, which is the type MsoAlignCmdResolver yields. InitializeMetadata adds one
' Constant-flagged action. When the accessor has no parameters, Execute builds
' IntegerType.Result(5), assigns it to accessor.result, sets accessor.resolved and returns the
' stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoAlignBottomsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoAlignBottoms"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoAlignCmdType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id extends office.msoaligncmd, the id of MsoAlignCmdResolver, with the
            ' constant's lowercased name.
            Return "office.msoaligncmd.msoalignbottoms"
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
            ' The base receives the action name, attributes, subject type id and result type id in
            ' that order. These repeat SubjectTypeIds and ResultTypeIds above, so keep the two in
            ' step when editing.
            MyBase.New("noparam", attributes, OfficeMsoAlignCmdType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' msoAlignBottoms yields 5; beside it, centers yields 1, lefts 0, middles 4, rights 2
            ' and tops 3.
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
