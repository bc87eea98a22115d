' Defines msoBarRowFirst, an integer constant whose subject is the OfficeMsoBarRowType id produced
' by the MsoBarRow resolver. Its single action answers only parameterless access. It builds
' IntegerType.Result(0), stores it on accessor.result, sets resolved to True and returns the
' stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBarRowFirstResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBarRowFirst"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the row group, not the protection group, so this constant sits under
            ' MsoBarRow.
            Return OfficeMsoBarRowType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobarrow.msobarrowfirst"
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

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_noparam = New action_noparam(128)
        _actions.Add(act)
    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must agree with SubjectTypeIds and ResultTypeIds of the
            ' outer resolver.
            MyBase.New("noparam", attributes, OfficeMsoBarRowType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' 0 is the row group's upper value; msoBarRowLast returns -1, so the two row constants
            ' never share a value.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
