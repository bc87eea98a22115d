' Registers, through a MEF export as an IElementResolver, a resolver named MsoAlignCmd that takes
' an OfficeType subject and yields an OfficeMsoAlignCmdType value. InitializeMetadata puts one
' parameterless action into the inherited _actions list. That action accepts only accessors with
' no parameters and writes a typed Result back onto the accessor. Its result type id is the same
' id the msoAlign* constant resolvers declare as their subject, so those constants are reached
' through this element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoAlignCmdResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are None here, while the constant resolvers pass Constant.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoAlignCmd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoAlignCmdType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get

            ' This is the dotted prefix of the msoAlign* constant ids, e.g.
            ' office.msoaligncmd.msoalignbottoms.
            Return "office.msoaligncmd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msoaligncmd"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAlignCmdType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The new Result gets only a TypeId; no value is set on it.
            Dim result As New Result()
            result.TypeId = OfficeMsoAlignCmdType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
