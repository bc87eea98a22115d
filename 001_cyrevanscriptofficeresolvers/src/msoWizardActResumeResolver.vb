' Gives msoWizardActResume the integer value 3 on the wizard-act type, the highest of the four
' wizard-act constants in this document. The resolver is exported for MEF and registers one
' Compiled zero-parameter action. It reports IntegerType as its result and the wizard-act type as
' its subject, in line with the ids handed to the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWizardActResumeResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWizardActTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' With any parameter, the action reports that it cannot handle the reference.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 3 is fixed, and the same number comes from msoWizardMsgShowHelp under the
            ' wizard-message type.
            Dim r As Result = IntegerType.Result(3)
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
            Return "msoWizardActResume"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoWizardActTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowizardacttype.msowizardactresume"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Constants share this image key, while type resolvers use their own name.
            Return "constant"
        End Get
    End Property

End Class
