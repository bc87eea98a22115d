' Produces the fixed integer 0 when this name is used with no arguments on a custom XML validation
' error type value. The class is found through its MEF IElementResolver export. InitializeMetadata
' registers one hidden action, and that action's Execute assigns the integer result to the
' accessor, sets resolved and returns the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoCustomXMLValidationErrorSchemaGeneratedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCustomXMLValidationErrorSchemaGenerated"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Typed as IntegerType, so the constant is handed on as an ordinary integer.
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
            ' Dotted path of Office, the validation error type and this constant, all in
            ' lowercase.
            Return "office.msocustomxmlvalidationerrortype.msocustomxmlvalidationerrorschemagenerated"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The shared "constant" image key, used by every constant resolver shown here, in
            ' place of a type-specific key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoCustomXMLValidationErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a call with no arguments is accepted.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero is the lowest of the three shown values for this subject; AutomaticallyCleared
            ' gives 1 and Manual gives 2.
            Dim resultValue As Result = IntegerType.Result(0)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
