' Defines the constant msoSyncStatusLatest on an OfficeMsoSyncStatusTypeType subject, and it
' always evaluates to the integer 1 with IntegerType as its result type. InitializeMetadata
' registers one action flagged IsConstants. Its CanHandle admits only parameterless access, and
' its Execute builds the fixed result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' The Export attribute lets MEF pick this resolver up as an IElementResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncStatusLatestResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' The IsConstants flag is what sets the value resolvers apart from the type resolvers,
        ' which pass None.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncStatusLatest"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoSyncStatusTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the subject type id "office.msosyncstatustype" followed by a dot and the
            ' lowercased name.
            Return "office.msosyncstatustype.msosyncstatuslatest"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This image key is shared with the other constant resolvers in this set.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds and must be kept
            ' in step with them.
            MyBase.New("noparam", attributes, OfficeMsoSyncStatusTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Any parameters make the action decline.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' IntegerType.Result wraps the fixed value 1. Nothing from scope, context or the
            ' subject is read, so every call yields 1.
            result = common.IntegerType.Result(1)

            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
