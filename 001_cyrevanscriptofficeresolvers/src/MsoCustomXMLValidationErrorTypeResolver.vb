' Exposes the custom XML validation error type as a member reachable from the Office subject. It
' yields a value typed as that enum type, so the constant resolvers that take this type as their
' subject can be chained after it. MEF finds the class through its IElementResolver export.
' InitializeMetadata then fills _actions with one no-argument action, whose CanHandle accepts the
' call and whose Execute builds the typed result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoCustomXMLValidationErrorTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with the default attributes, whereas the constant resolvers under this type
        ' register theirs as hidden.
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_DEFAULT)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoCustomXMLValidationErrorType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoCustomXMLValidationErrorTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercase dotted id nests this type under the Office subject, and the constant
            ' ids under it extend this prefix.
            Return "office.msocustomxmlvalidationerrortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msocustomxmlvalidationerrortype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds, so change
            ' both places together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCustomXMLValidationErrorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim resultValue As Result = New Result

            ' Execute sets nothing on the result besides its type id, so the value only carries
            ' the type forward to the next step of the chain.
            resultValue.TypeId = OfficeMsoCustomXMLValidationErrorTypeType.Id

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
