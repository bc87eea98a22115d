' Defines msoWizardMsgLocalStateOff as the integer 2 for a parameterless reference on the
' wizard-message type produced by MsoWizardMsgTypeResolver. The five wizard-message constants in
' this document each return a different value: 1 (LocalStateOn), 2 (LocalStateOff), 3 (ShowHelp),
' 4 (Suspending) and 5 (Resuming).
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWizardMsgLocalStateOffResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' OfficeMsoWizardMsgTypeType.Id is both this action's subject and the result type of
            ' MsoWizardMsgTypeResolver.
            MyBase.New("noparam", attributes, OfficeMsoWizardMsgTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only zero parameters are accepted; otherwise CanHandle returns False and the
            ' accessor is left unchanged.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 2 is one more than msoWizardMsgLocalStateOn.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Compiled)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoWizardMsgLocalStateOff"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoWizardMsgTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id appends the lower-cased name to the wizard-message id prefix.
            Return "office.msowizardmsgtype.msowizardmsglocalstateoff"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This image key is shared by all the constant resolvers here.
            Return "constant"
        End Get
    End Property

End Class
