' Resolves the fixed integer 1 when this name is used with no arguments on a value of the custom
' XML validation error type. MEF picks the class up through its IElementResolver export.
' InitializeMetadata registers the single hidden action, and that action's Execute writes the
' integer result onto the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoCustomXMLValidationErrorAutomaticallyClearedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCustomXMLValidationErrorAutomaticallyCleared"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed as a plain integer rather than as the enum type the constant
            ' belongs to.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoCustomXMLValidationErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted id follows the chain: Office, then the validation error type, then this
            ' constant.
            Return "office.msocustomxmlvalidationerrortype.msocustomxmlvalidationerrorautomaticallycleared"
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
            ' The subject is the enum type, not Office, so this constant is reached only after the
            ' type resolver.
            MyBase.New("noparam", attributes, OfficeMsoCustomXMLValidationErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes CanHandle return False, so a call such as
            ' msoCustomXMLValidationErrorAutomaticallyCleared(0) is not taken by this action.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Among the shown constants of this subject, 0 and 2 belong to the other two, so 1 is
            ' distinct here.
            Dim resultValue As Result = IntegerType.Result(1)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
