' Gives msoWizardMsgResuming the integer 5 when referenced without parameters on the
' wizard-message type, the highest of the wizard-message constants. One action, added in
' InitializeMetadata, handles the reference and writes the wrapped integer to the accessor. The
' properties state the matching name, ids and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWizardMsgResumingResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWizardMsgTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the parameter count is checked, and resolver, scope and context play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 5 is fixed, with no input affecting it.
            Dim r As Result = IntegerType.Result(5)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Compiled is used, as for every constant here, while the type resolvers use None.
        Dim a As New action_noparam(ResolverActionAttributes.Compiled)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoWizardMsgResuming"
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
            ' The id ends in the lower-cased Name after the wizard-message prefix.
            Return "office.msowizardmsgtype.msowizardmsgresuming"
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

End Class
