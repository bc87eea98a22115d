' Defines the constant msoWizardActActive, which resolves to the integer 1 on the wizard-act type
' when used with no parameters. Its subject is the type produced by MsoWizardActTypeResolver. The
' four wizard-act constants in this document return 0 (Inactive), 1 (Active), 2 (Suspend) and 3
' (Resume), so each value appears once in that group.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoWizardActActiveResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the wizard-act type and the result is an integer, matching the
            ' properties below.
            MyBase.New("noparam", attributes, OfficeMsoWizardActTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 1 is fixed, and scope and context are ignored.
            Dim r As Result = IntegerType.Result(1)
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
            ' Name keeps the mixed case, while Id below uses lower case after the wizard-act
            ' prefix.
            Return "msoWizardActActive"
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
            Return "office.msowizardacttype.msowizardactactive"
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
