' Resolves a bare msoWizardActSuspend reference on the wizard-act type to the integer 2. Only one
' action is registered, and it is the sole place the value is produced. The Name, Id and type-id
' properties describe the resolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWizardActSuspendResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are the action name, the attributes, and then the subject and result
            ' type ids, which SubjectTypeIds and ResultTypeIds repeat.
            MyBase.New("noparam", attributes, OfficeMsoWizardActTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' This returns True only for a reference without parameters.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 2 is shared with msoBringForward and msoWizardMsgLocalStateOff, but their
            ' subject types differ.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The Compiled attribute is used here, as in the other constants.
        Dim a As New action_noparam(ResolverActionAttributes.Compiled)
        Me._actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoWizardActSuspend"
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
            Return "office.msowizardacttype.msowizardactsuspend"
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
