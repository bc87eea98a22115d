' Provides msoSyncStatusNewerAvailable, a constant reached from an OfficeMsoSyncStatusTypeType
' subject that resolves to the integer 2. InitializeMetadata registers a single IsConstants
' action. That action accepts only parameterless access, and its Execute returns 2 wrapped by
' IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' The class is exported for MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncStatusNewerAvailableResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' The IsConstants attribute distinguishes this resolver from the type resolvers, which use
        ' None.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncStatusNewerAvailable"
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
            ' The id is the subject type's id plus ".msosyncstatusneweravailable".
            Return "office.msosyncstatustype.msosyncstatusneweravailable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key "constant" is shared by all the constant resolvers in this set.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids duplicate the resolver's properties, so both must change
            ' together.
            MyBase.New("noparam", attributes, OfficeMsoSyncStatusTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Arguments are not accepted.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' The constant value is 2, and no input influences it.
            result = common.IntegerType.Result(2)

            accessor.result = result
            ' Setting resolved tells the caller that the accessor now holds a final result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
